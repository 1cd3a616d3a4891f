Option Explicit On
Option Strict On

Imports System.Globalization

Partial Friend NotInheritable Class FractalForm
    Inherits Form

    'radio de escape
    'número máximo de iteraciones
    'exponente de la iteración
    'indica si los puntos del conjunto usan un color propio
    'color del conjunto
    'refrescar la imagen con cada columna calculada
    'resolución del cálculo (muestras por lado de cada pixel)

    'coordenadas del plano
    'X inicio
    'X fin
    'Y inicio
    'Y fin

    'imagen sobre la que se realiza el cálculo
    'imagen final
    'gráficos de la imagen final
    'indica que el ratón está pulsado

    ''' <summary>
    ''' Procedimiento que asigna la paleta de colores según la categoría indicada
    ''' </summary>
    ''' <param name="categoria"></param>
    ''' <param name="destino"></param>
    ''' <remarks></remarks>
    Friend Sub ApplyPalette(ByVal categoria As ColorPalettes.Category,
                            ByVal destino As ColorPalettes.[Option])

        ' If no case below matches, Nothing is what gets stored in the destination.
        Dim paleta As ColorPalettes.Palette = Nothing

        If categoria = ColorPalettes.Category.ByFractal Then
            'la paleta depende del tipo de fractal
            Select Case True
                Case FlagsHelper.IsMandelbrotOrJulia(ActiveTool)
                    paleta = New ColorPalettes.Palette(LocalizedResources.GetString06(), ColorPalettes.CreateFullPalette())
                Case FlagsHelper.IsPhoenix(ActiveTool)
                    paleta = New ColorPalettes.Palette(LocalizedResources.GetString06(), ColorPalettes.CreateFullPalette())
                Case FlagsHelper.IsBurningShip(ActiveTool)
                    paleta = New ColorPalettes.Palette(LocalizedResources.GetString06(), ColorPalettes.CreateEmberPalette())
                Case FlagsHelper.IsRootFinding(ActiveTool)
                    paleta = New ColorPalettes.Palette(LocalizedResources.GetString06(), ColorPalettes.CreateFullPalette())
                Case FlagsHelper.IsNova(ActiveTool)
                    paleta = New ColorPalettes.Palette(LocalizedResources.GetString06(), ColorPalettes.CreateFullPalette())
                Case FlagsHelper.IsBifurcation(ActiveTool)
                    paleta = New ColorPalettes.Palette(LocalizedResources.GetString06(), ColorPalettes.GetFractalPalette(ActiveTool))
                Case FlagsHelper.IsBuddhabrot(ActiveTool)
                    paleta = New ColorPalettes.Palette(LocalizedResources.GetString06(), ColorPalettes.GetFractalPalette(ActiveTool))
            End Select
        Else
            Select Case categoria
                Case ColorPalettes.Category.Random
                    'colores aleatorios
                    Dim aleatorios(255) As Color
                    ' Randomize seeds Rnd from the timer, so each call gives a different palette.
                    Randomize()
                    For i As Integer = 0 To aleatorios.Length - 1
                        ' Rnd is in [0, 1), so each channel is 255 × Rnd rounded by CByte, giving
                        ' 0 to 255.
                        aleatorios(i) = Color.FromArgb(CByte(255 * Rnd()), CByte(255 * Rnd()), CByte(255 * Rnd()))
                    Next
                    paleta = New ColorPalettes.Palette(LocalizedResources.GetString03(), aleatorios)

                Case ColorPalettes.Category.Grayscale
                    'grises aleatorios
                    Dim grises(255) As Color
                    Dim gris As Byte
                    Randomize()
                    For i As Integer = 0 To grises.Length - 1
                        gris = CByte(255 * Rnd())
                        grises(i) = Color.FromArgb(gris, gris, gris)
                    Next
                    paleta = New ColorPalettes.Palette(LocalizedResources.GetString02(), grises)

                Case ColorPalettes.Category.Ember
                    paleta = New ColorPalettes.Palette(LocalizedResources.GetString04(), ColorPalettes.CreateEmberPalette())

                Case ColorPalettes.Category.Full
                    paleta = New ColorPalettes.Palette(LocalizedResources.GetString05(), ColorPalettes.CreateFullPalette())
            End Select
        End If

        ' Primary replaces Palette and Secondary replaces ColorMap. Any other option sets both to
        ' the same object.
        Select Case destino
            Case ColorPalettes.[Option].Primary
                Palette = paleta
            Case ColorPalettes.[Option].Secondary
                ColorMap = paleta
            Case Else
                Palette = paleta
                ColorMap = paleta
        End Select

    End Sub

#Region "Controles"

    ''' <summary>
    ''' Procedimiento que se ejecuta cuando se pulsa alguna tecla.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub HandleKeyDown(ByVal sender As Object,
                              ByVal e As KeyEventArgs)

        ' Escape while any button is held cancels the drag, and HandleMouseUp then sees
        ' _isInitialized and returns without changing the view.
        If e.KeyCode = Keys.Escape And MouseButtons <> MouseButtons.None Then
            'se ha deseleccionado con escape
            _isInitialized = True
            'desactivamos el movimiento del ratón
            IsBusy = False
            'restauramos la imagen original
            GetPictureBox().Image = Canvas

        ElseIf e.KeyCode = Keys.ControlKey And
               MouseButtons = MouseButtons.Left And Not (_isInitialized) Then
            'Mostramos un puntero con cuatro direcciones
            GetPictureBox().Cursor = Cursors.NoMove2D
            'se dibuja la región seleccionada
            DrawingSurface.Clear(Color.Black)
            'dibujar la imagen original desplazada según el movimiento del ratón
            DrawingSurface.DrawImage(Canvas, DragEndX - CursorX, DragEndY - CursorY)
            'dibujamos el recuadro
            DrawingSurface.DrawRectangle(Pens.White, DragEndX - CursorX, DragEndY - CursorY, Canvas.Width, Canvas.Height)
            ' The outline marks the canvas at its dragged position, offset by DragEndX - CursorX
            ' and DragEndY - CursorY.
            DrawingSurface.DrawRectangle(_selectionPen, DragEndX - CursorX, DragEndY - CursorY, Canvas.Width, Canvas.Height)
            'mostramos el resultado final
            GetPictureBox().Image = OverlayBitmap

        ElseIf e.KeyCode = Keys.ShiftKey And
               MouseButtons = MouseButtons.Left And Not (_isInitialized) Then
            ' With Shift and the left button, the pan is previewed as a line from the press point
            ' to DragEndX, DragEndY, with the marker at _clipRect.
            GetPictureBox().Cursor = Cursors.Cross
            'dibujamos la nueva posición a partir de la imagen original
            DrawingSurface.DrawImage(Canvas, 0, 0)
            DrawingSurface.DrawLine(Pens.White, CursorX, CursorY, DragEndX, DragEndY)
            DrawingSurface.DrawLine(_guidePen, CursorX, CursorY, DragEndX, DragEndY)
            DrawingSurface.FillEllipse(Brushes.Blue, _clipRect)
            DrawingSurface.DrawEllipse(Pens.White, _clipRect)

            'mostramos el resultado final
            GetPictureBox().Image = OverlayBitmap

        ElseIf ((e.KeyCode = Keys.ControlKey Or
            e.KeyCode = Keys.ShiftKey) And
            MouseButtons = MouseButtons.Right) And
            Not (_isInitialized) Then
            Dim grados As Integer

            Dim centro As Complex
            Dim e1 As Complex
            Dim e2 As Complex
            Dim e3 As Complex
            Dim e4 As Complex

            ' This matches HandleMouseUp, which never rotates Newton or Nova.
            If FlagsHelper.IsBifurcation(ActiveTool) OrElse
                FlagsHelper.IsBuddhabrot(ActiveTool) Then
                'no se permite la rotación para este tipo de fractal
                GetPictureBox().Cursor = Cursors.No
                GetPictureBox().Image = Canvas
                Exit Sub
            End If

            ' Uses the same clamp as HandleMouseUp, so the previewed angle is the one applied on
            ' release. A 500-pixel drag to the left gives -360.
            grados = CInt(IIf(DragEndX - CursorX > 0, Math.Min(DragEndX - CursorX, 360),
               CObj(IIf(DragEndX - CursorX < 0, Math.Max(DragEndX - CursorX, -360), 0))))

            ' At ±360 the cursor changes to show that releasing will cancel, because HandleMouseUp
            ' ignores a full turn.
            GetPictureBox().Cursor = CType(IIf(grados = 360, Cursors.PanWest,
               IIf(grados = -360, Cursors.PanEast, Cursors.NoMoveHoriz)), Cursor)

            'Calculamos las coordenadas de los 4 vértices de la zona a rotar
            If AppHost.GetComputer().Keyboard.ShiftKeyDown Then
                'posicionamos el punto de anclaje en el punto de pulsación
                _previewRect.Location = New Point(CursorX - 2, CursorY - 2)
            Else
                'posicionamos el punto de anclaje en el centro
                _previewRect.Location = New Point(CInt(Canvas.Width / 2), CInt(Canvas.Height / 2))
            End If

            ' Each canvas corner is turned by the same negated angle in radians, with the anchor
            ' location as the pivot argument.
            centro = New Complex(0, 0)

            'vértice 1 (superior izquierdo)
            e1 = RootLocator.RotateAround(centro, -(grados * (Math.PI / 180)),
                            New Complex(_previewRect.Location.X, _previewRect.Location.Y))
            'vértice 2 (superior derecho)
            e2 = RootLocator.RotateAround(New Complex(Canvas.Width, 0), -(grados * (Math.PI / 180)),
                            New Complex(_previewRect.Location.X, _previewRect.Location.Y))
            'vértice 3 (inferior derecho)
            e3 = RootLocator.RotateAround(New Complex(Canvas.Width, Canvas.Height), -(grados * (Math.PI / 180)),
                            New Complex(_previewRect.Location.X, _previewRect.Location.Y))
            'vértice 4 (inferior izquierdo)
            e4 = RootLocator.RotateAround(New Complex(0, Canvas.Height), -(grados * (Math.PI / 180)),
                            New Complex(_previewRect.Location.X, _previewRect.Location.Y))

            'convertimos los vértices en puntos
            Dim puntos(3) As Point
            puntos(0) = New Point(CInt(e1.Real()), CInt(e1.Imaginary()))
            puntos(1) = New Point(CInt(e2.Real()), CInt(e2.Imaginary()))
            puntos(2) = New Point(CInt(e3.Real()), CInt(e3.Imaginary()))
            puntos(3) = New Point(CInt(e4.Real()), CInt(e4.Imaginary()))

            Dim anteriorImagen As Image = OverlayBitmap
            Dim anteriorGrafico As Graphics = DrawingSurface

            If AppHost.GetComputer().Keyboard.ShiftKeyDown Then
                'rotamos alrededor del punto donde se ha pulsado inicialmente
                OverlayBitmap = LocalizationSettings.RotateImage(Canvas, grados, New Point(CursorX, CursorY))
            Else
                OverlayBitmap = LocalizationSettings.RotateImage(Canvas, grados)
            End If
            'creamos el gráfico
            DrawingSurface = Graphics.FromImage(OverlayBitmap)

            'dibujamos el contorno rotado
            DrawingSurface.DrawPolygon(Pens.White, puntos)
            DrawingSurface.DrawPolygon(_guidePen, puntos)

            'pintamos el punto de anclaje
            DrawingSurface.FillEllipse(Brushes.Blue, _previewRect)
            DrawingSurface.DrawEllipse(Pens.White, _previewRect)

            'mostramos la imagen rotada
            GetPictureBox().Image = OverlayBitmap
            ReleaseOverlay(anteriorImagen, anteriorGrafico)

        End If
    End Sub

    ''' <summary>
    ''' Releasing Ctrl or Shift ends the pan or rotation preview that HandleKeyDown shows: the
    ''' pointer returns to normal and, while a button is still held, the canvas comes back, so the
    ''' release goes on as a plain drag.
    ''' </summary>
    Private Sub HandleKeyUp(ByVal sender As Object,
                            ByVal e As KeyEventArgs)

        If e.KeyCode = Keys.ControlKey Or e.KeyCode = Keys.ShiftKey Then
            GetPictureBox().Cursor = Cursors.Default
            If MouseButtons <> MouseButtons.None And Not (_isInitialized) Then GetPictureBox().Image = Canvas
        End If
    End Sub

    Private Sub ApplyTitleValue(ByVal sender As Object,
                                ByVal e As EventArgs) Handles Me.TextChanged

        'Comprobamos que aún no se haya destruido y sea visible
        If Not (AppHost.GetForms().GetPreviewForm().Disposing) AndAlso AppHost.GetForms().GetPreviewForm().Visible AndAlso
        InStr(Text, StringDecoder.GetText(-671546033)) > 0 Then

            ' InStr is 1-based, so subtracting 1 keeps only the text before the marker. That text
            ' is the number the render loops write into StatusParts(0).
            Dim valor As String = Microsoft.VisualBasic.Left(Text, InStr(Text, StringDecoder.GetText(-671546033)) - 1)
            'comprobamos que sea numérico
            If IsNumeric(valor) Then
                ' Parsed with _tertiaryCulture; CInt then rounds to the nearest whole number, with
                ' halves going to even.
                AppHost.GetForms().GetPreviewForm().ProgressValue = CInt(Double.Parse(valor, LocalizationSettings._tertiaryCulture))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only a user close honours CloseLocked. Other close reasons still save, unless CloseLocked is
    ''' set while CurrentColumn is non-zero, which means a render is unfinished.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object,
                                  ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        'guardamos las dimensiones y posición de la ventana
        If e.CloseReason = CloseReason.UserClosing Then
            'el usuario cierra la aplicación

            If CloseLocked Then
                'cancelamos cualquier cierre
                e.Cancel = True

            Else
                ' The window is restored so it is in Normal state when ExportParameters runs, and
                ' IsSelected keeps the fact that it was maximized.
                If WindowState = FormWindowState.Maximized Then
                    'guardamos que esta ventana estaba maximizada
                    IsSelected = True
                    'restauramos la ventana
                    WindowState = FormWindowState.Normal
                End If

                'guardamos los valores
                Caption = Trim(DateTime.Now.ToString(LocalizationSettings._alternateText, CultureInfo.InvariantCulture))

                ExportParameters(AppHost.GetForms().GetMainForm().History, True)
                AppHost.GetForms().GetStatusForm().RefreshState()
            End If

        ElseIf Not (CloseLocked) Or (CloseLocked And CurrentColumn = 0) Then

            Caption = Trim(DateTime.Now.ToString(LocalizationSettings._alternateText, CultureInfo.InvariantCulture))
            ExportParameters(AppHost.GetForms().GetMainForm().History, True)

        End If

    End Sub

    ''' <summary>
    ''' procedimiento que prepara la ventana y lanza el cálculo de la imagen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Friend Sub HandleShown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown

        ControlBox = True
        ' When this check is true no render starts. The window is sized to the canvas and shows
        ' the same tooltip and icon that HandleMouseUp uses when a zoom box hits the precision
        ' limit.
        If FitAspectCheckPrecision(MinImaginary, MaxImaginary, MinReal, MaxReal) Then
            'redimensionamos el cuadro según el tamaño de la imagen
            ResizeClientArea(Canvas.Width, Canvas.Height)

            Dim tol As New ToolTip()
            tol.Show(Resources.GetString(StringDecoder.GetText(-671540621), LocalizationSettings._primaryCulture),
                             GetPictureBox(), 0, 0, 2000)
            Icon = LocalizedResources.GetIcon03()
            GetPictureBox().Image = Canvas
            UpdateTitle()

        Else
            'devolvemos el icono normal
            Icon = LocalizedResources.GetIcon02()
            'refrescamos la imagen
            GetPictureBox().Image = Canvas
            ' Canvas is assigned before this check, so a missing canvas also clears the picture
            ' box.
            If Canvas Is Nothing Then Exit Sub
            ' A minimized window, an unchanged canvas size, or a CanvasSize with zero width or
            ' height skips the render and only rearranges the MDI children.
            If WindowState = FormWindowState.Minimized Or
            Canvas.Size = CanvasSize Or
            CanvasSize.Width = 0 Or
            CanvasSize.Height = 0 Then
                'la imagen no ha cambiado de tamaño
                UpdateTitle()

                'reorganizamos las ventanas
                AppHost.GetForms().GetMainForm().ArrangeMdiChildren(New Form() {Me}, 35, 35)

                Exit Sub
            End If

            'refrescamos la imagen
            Render(True, False, True, False)

        End If

    End Sub

    ''' <summary>
    ''' procedimiento que centra la imagen en el punto pulsado
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RecenterView(ByVal sender As Object, ByVal e As EventArgs) Handles _pictureCanvas.DoubleClick

        'calculamos las dimensiones y reposicionamos la ventana
        Dim pasoX As Double = (MaxReal - MinReal) / Canvas.Width
        Dim pasoY As Double = (MaxImaginary - MinImaginary) / Canvas.Height

        ' The clicked pixel becomes the centre and the span stays the same. On an 800-pixel
        ' canvas, a click at x = 600 gives columns 200 to 1000 of the old scale.
        Dim x3 As Integer = CInt(CursorX - Canvas.Width / 2)
        Dim y3 As Integer = CInt(CursorY - Canvas.Height / 2)
        Dim x4 As Integer = CInt(CursorX + Canvas.Width / 2)
        Dim y4 As Integer = CInt(CursorY + Canvas.Height / 2)

        'nuevas coordenadas
        MaxReal = MinReal + x4 * pasoX
        ' This uses the old MinReal, so it must stay after the MaxReal line. Likewise MaxImaginary
        ' is set last because MinImaginary needs its old value.
        MinReal = MinReal + x3 * pasoX
        MinImaginary = MaxImaginary - y4 * pasoY
        MaxImaginary = MaxImaginary - y3 * pasoY

        'creamos la imagen de nuevo
        Render(True, True, True, False)

    End Sub

    ''' <summary>
    ''' procedimiento que se ejecuta cuando se pulsa el ratón sobre la imagen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub HandleMouseDown(ByVal sender As Object,
                                ByVal e As MouseEventArgs) Handles _pictureCanvas.MouseDown

        ' Clears an Escape cancel left over from an earlier drag.
        _isInitialized = False
        'activamos la imagen
        GetPictureBox().Focus()
        'hemos pulsado el ratón sobre la imagen
        IsBusy = True
        'guardamos las coordenadas iniciales
        CursorX = e.X
        CursorY = e.Y
        ' The drag end starts at the press point, so a release without movement counts as a click.
        DragEndX = e.X
        DragEndY = e.Y

        ' Places the marker 2 pixels up and left of the press point.
        _clipRect.X = CursorX - 2
        _clipRect.Y = CursorY - 2
        ' The Julia viewer stays on the pressed point while the button is held.
        Footer = RootLocator.Transform(Roots, New Complex(MinReal + CursorX * (MaxReal - MinReal) / Canvas.Width, MaxImaginary - CursorY * (MaxImaginary - MinImaginary) / Canvas.Height))

        Dim anteriorImagen As Image = OverlayBitmap
        Dim anteriorGrafico As Graphics = DrawingSurface

        'copiamos la imagen original
        OverlayBitmap = New Bitmap(Canvas)

        'creamos el gráfico
        DrawingSurface = Graphics.FromImage(OverlayBitmap)

        ReleaseOverlay(anteriorImagen, anteriorGrafico)

    End Sub

    Private Sub ReleaseOverlay(ByVal imagen As Image, ByVal grafico As Graphics)
        If grafico IsNot Nothing AndAlso grafico IsNot DrawingSurface Then grafico.Dispose()
        If imagen IsNot Nothing AndAlso imagen IsNot OverlayBitmap AndAlso imagen IsNot Canvas AndAlso
           imagen IsNot GetPictureBox().Image Then imagen.Dispose()
    End Sub

    ''' <summary>
    ''' The point under the pointer, through the rotation chain as the renderers take it, is what
    ''' the Julia viewer and the properties window show; while a button is held the drag end
    ''' follows the pointer and the drag is previewed: with Ctrl or Shift as the key handler draws
    ''' it, otherwise as the box on the overlay.
    ''' </summary>
    Private Sub HandlePointerMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles _pictureCanvas.MouseMove

        If IsBusy Then
            DragEndX = e.X
            DragEndY = e.Y
            If AppHost.GetComputer().Keyboard.CtrlKeyDown Then
                HandleKeyDown(sender, New KeyEventArgs(Keys.ControlKey))
            ElseIf AppHost.GetComputer().Keyboard.ShiftKeyDown Then
                HandleKeyDown(sender, New KeyEventArgs(Keys.ShiftKey))
            Else
                Dim recuadro As New Rectangle(Math.Min(CursorX, DragEndX), Math.Min(CursorY, DragEndY), Math.Abs(DragEndX - CursorX), Math.Abs(DragEndY - CursorY))
                DrawingSurface.DrawImage(Canvas, 0, 0)
                DrawingSurface.DrawRectangle(Pens.White, recuadro)
                DrawingSurface.DrawRectangle(_borderPen, recuadro)
                GetPictureBox().Image = OverlayBitmap
            End If
        End If
        CenterPoint = RootLocator.Transform(Roots, New Complex(MinReal + e.X * (MaxReal - MinReal) / Canvas.Width, MaxImaginary - e.Y * (MaxImaginary - MinImaginary) / Canvas.Height))
        If GetPictureBox().Enabled Then SetDetailLevel(True)

    End Sub

    Private ReadOnly _precisionTip As New ToolTip()

    Private Sub HandleIdleTick(ByVal sender As Object, ByVal e As EventArgs) Handles _pictureCanvas.MouseLeave

        CenterPoint = Complex.Origin()
        If GetPictureBox().Enabled Then SetDetailLevel(True)

    End Sub

    ''' <summary>
    ''' procedimiento que se ejecuta cuando se suelta el ratón
    ''' sobre la imagen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub HandleMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles _pictureCanvas.MouseUp

        Dim grados As Integer
        Dim refrescado As Boolean = False

        ' Escape set this flag during the drag, and the key handler already put Canvas back. This
        ' release therefore only clears the flag.
        If _isInitialized Then
            'se ha cancelado la acción con una tecla
            _isInitialized = False
            Exit Sub
        End If

        'desactivamos la selección
        IsBusy = False
        'reasignamos las coordenadas
        DragEndX = e.X
        DragEndY = e.Y

        'calculamos los grados
        grados = CInt(IIf(DragEndX - CursorX > 0, Math.Min(DragEndX - CursorX, 360),
               CObj(IIf(DragEndX - CursorX < 0, Math.Max(DragEndX - CursorX, -360), 0))))

        ' Runs only for a real drag. A Ctrl or Shift rotation drag that reaches a full ±360 turn
        ' counts as cancelled and just restores Canvas.
        If Not (CursorX = DragEndX And CursorY = DragEndY) And
         Not (e.Button = MouseButtons.Right And
               (AppHost.GetComputer().Keyboard.CtrlKeyDown Or AppHost.GetComputer().Keyboard.ShiftKeyDown) _
               And Math.Abs(grados) = 360) Then

            'obtenemos los extremos del recuadro, ya que la dirección del arrastre
            'puede ser cualquiera
            Dim izquierda As Integer = Math.Min(CursorX, DragEndX)
            Dim derecha As Integer = Math.Max(CursorX, DragEndX)
            Dim arriba As Integer = Math.Min(CursorY, DragEndY)
            Dim abajo As Integer = Math.Max(CursorY, DragEndY)

            Dim ancho As Integer = Canvas.Width
            Dim alto As Integer = Canvas.Height

            ' Size of one pixel in plane units. Rows grow downward while the imaginary part grows
            ' upward, which is why the mappings below use MaxImaginary - row × pasoY.
            Dim pasoX As Double = ((MaxReal - MinReal) / ancho)
            Dim pasoY As Double = ((MaxImaginary - MinImaginary) / alto)

            ' A pan moves the range opposite to the drag so the image follows the mouse. Dragging
            ' 10 pixels right with pasoX = 0.01 lowers both real limits by 0.1, and the imaginary
            ' sign is flipped because screen Y grows downward. Newton and Nova never rotate: they
            ' fall through to the Middle/Right branch, which exits because Ctrl or Shift is down.
            If e.Button = MouseButtons.Left And
                (AppHost.GetComputer().Keyboard.ShiftKeyDown Or AppHost.GetComputer().Keyboard.CtrlKeyDown) Then
                'movemos la imagen, en vez de hacer zoom
                MinReal = MinReal + (CursorX - DragEndX) * pasoX
                MaxReal = MaxReal + (CursorX - DragEndX) * pasoX
                MinImaginary = MinImaginary - (CursorY - DragEndY) * pasoY
                MaxImaginary = MaxImaginary - (CursorY - DragEndY) * pasoY

            ElseIf e.Button = MouseButtons.Right And
                (AppHost.GetComputer().Keyboard.CtrlKeyDown) And Not FlagsHelper.IsBifurcation(ActiveTool) AndAlso Not FlagsHelper.IsBuddhabrot(ActiveTool) Then
                'seleccionamos el punto medio y rotamos
                Dim centro As New Complex(MaxReal - ((MaxReal - MinReal) / 2),
                                          MaxImaginary - ((MaxImaginary - MinImaginary) / 2))
                'rotamos los parámetros de cálculo
                RootLocator.RotateRoots(Roots, RootLocator.Transform(AppHost.GetForms().GetMainForm().ActiveChild.Roots, centro), -(grados * (Math.PI / 180)))

            ElseIf e.Button = MouseButtons.Right And
                   (AppHost.GetComputer().Keyboard.ShiftKeyDown) And Not FlagsHelper.IsBifurcation(ActiveTool) AndAlso Not FlagsHelper.IsBuddhabrot(ActiveTool) Then
                'rotamos alrededor del punto pulsado
                Dim pulsado As New Complex(MinReal + (CursorX * pasoX),
                                           MaxImaginary - (CursorY * pasoY))
                ' Same rotation as the Ctrl case, but about the pressed point in plane
                ' coordinates. CursorX = 0 maps to MinReal and CursorY = 0 to MaxImaginary, and
                ' the angle is in radians with its sign flipped, so 90 degrees gives -π/2.
                RootLocator.RotateRoots(Roots, RootLocator.Transform(AppHost.GetForms().GetMainForm().ActiveChild.Roots, pulsado), -(grados * (Math.PI / 180)))

            ElseIf e.Button = MouseButtons.Left Then
                'comprobamos que el recuadro no supere la precisión disponible
                refrescado = IsPrecisionLimit(MaxImaginary - (abajo * pasoY),
                       MaxImaginary - (arriba * pasoY), MinReal + (izquierda * pasoX), MinReal + (derecha * pasoX))
                'redimensionamos el zoom
                If Not refrescado Then
                    ' MaxReal and MinImaginary are set first because their formulas need the old
                    ' MinReal and MaxImaginary. Swapping the order would shift the box.
                    MaxReal = MinReal + (derecha * pasoX)
                    MinReal = MinReal + (izquierda * pasoX)
                    MinImaginary = MaxImaginary - (abajo * pasoY)
                    MaxImaginary = MaxImaginary - (arriba * pasoY)

                End If

            ElseIf e.Button = MouseButtons.Middle Or e.Button = MouseButtons.Right Then
                'movemos el rango sin aplicar la medida
                If AppHost.GetComputer().Keyboard.CtrlKeyDown Or AppHost.GetComputer().Keyboard.ShiftKeyDown Then Exit Sub

                ' This is the midpoint of the box in pixels. The view moves so that point becomes
                ' the centre and keeps its span, and a Middle drag stops here.
                Dim medioX As Integer = CInt(derecha - ((derecha - izquierda) / 2))
                Dim medioY As Integer = CInt(abajo - ((abajo - arriba) / 2))
                MaxReal = MinReal + ((medioX + (ancho / 2)) * pasoX)
                MinReal = MinReal + ((medioX - (ancho / 2)) * pasoX)
                MinImaginary = MaxImaginary - ((medioY + (alto / 2)) * pasoY)
                MaxImaginary = MaxImaginary - ((medioY - (alto / 2)) * pasoY)

                ' Zooms out around the new centre, and the span becomes 2 × width - box width. On
                ' an 800-pixel canvas a 200-pixel box gives 1400 pixels of the old scale, 1.75
                ' times wider. A box as big as the canvas leaves the span unchanged.
                If e.Button = MouseButtons.Right Then
                    'alejamos la imagen
                    Dim poX As Double = MaxReal - ((MaxReal - MinReal) / 2)
                    Dim poY As Double = MaxImaginary - ((MaxImaginary - MinImaginary) / 2)

                    Dim sobraX As Integer = ancho - (derecha - izquierda)
                    Dim sobraY As Integer = alto - (abajo - arriba)

                    izquierda = CInt((ancho / 2) - ((ancho + sobraX) / 2))
                    arriba = CInt((alto / 2) - ((alto + sobraY) / 2))
                    derecha = CInt((ancho / 2) + ((ancho + sobraX) / 2))
                    abajo = CInt((alto / 2) + ((alto + sobraY) / 2))

                    MinImaginary = poY - ((abajo - arriba) / 2 * pasoY)
                    MaxImaginary = poY + ((abajo - arriba) / 2 * pasoY)

                    MinReal = poX - ((derecha - izquierda) / 2 * pasoX)
                    MaxReal = poX + ((derecha - izquierda) / 2 * pasoX)

                End If

            End If

            If Not refrescado Then

                ' Ctrl and Shift pans and rotations keep the preview overlay on screen while
                ' rendering. Every other action puts Canvas back first.
                If Not ((e.Button = MouseButtons.Left Or e.Button = MouseButtons.Right) And
                        (AppHost.GetComputer().Keyboard.CtrlKeyDown Or AppHost.GetComputer().Keyboard.ShiftKeyDown)) Then

                    'refrescamos la imagen
                    GetPictureBox().Image = Canvas
                Else
                    If DrawingSurface IsNot Nothing Then DrawingSurface.Dispose()
                    DrawingSurface = Nothing
                End If

                'creamos la imagen de nuevo
                Render(RefreshWhileRendering Or IsNothing(GetPictureBox().Image), True, True, False)

            ElseIf Not ((CursorX - DragEndX = 0) Or (CursorY - DragEndY = 0)) Then

                ' The range is left unchanged. The precision message appears only when the box had
                ' both width and height.
                Icon = LocalizedResources.GetIcon03()

                Dim tol As ToolTip = _precisionTip
                tol.Show(Resources.GetString(StringDecoder.GetText(-671540621), LocalizationSettings._primaryCulture),
                        GetPictureBox(), 0, 0, 2000)
            End If

        Else
            ' A plain click or a cancelled full-turn rotation changes nothing and removes any
            ' preview.
            GetPictureBox().Image = Canvas
        End If

    End Sub

#End Region

    Private Sub RenderSupersampled()

        Dim azul As Double
        Dim tono As Color 'color de los píxeles
        Dim verde As Double,
            subPasoY As Double,
            pasoY As Double,
            subPasoX As Double,
            pasoX As Double
        Dim iteraciones As Integer = 0

        ' Dividing by Width - 1 puts the first column exactly on MinReal and the last one on
        ' MaxReal.
        pasoX = (MaxReal - MinReal) / (Canvas.Width - 1)
        pasoY = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        Dim rojo As Double
        Dim muestras As Integer
        Dim muestra, z As Complex
        'el cursor empieza en la columna actual
        Dim cursor As New Complex(MinReal + pasoX * CurrentColumn, MaxImaginary)
        z = New Complex(cursor.Real(), cursor.Imaginary())

        'resolución del cálculo
        muestras = Samples

        muestra = New Complex(0, 0)

        ' Samples counts samples per side, so each pixel gets Samples² of them. With 3 there are
        ' 9, a third of a step apart, starting at the pixel's own point and moving right and down.
        subPasoX = (pasoX / muestras)
        subPasoY = (pasoY / muestras)

        For columna As Integer = CurrentColumn To Canvas.Width - 1
            For fila As Integer = 0 To Canvas.Height - 1
                'ponemos el cursor de muestreo en el origen del pixel
                muestra = cursor

                'acumulamos todos los valores para hacer la media
                rojo = 0
                verde = 0
                azul = 0

                For sx As Integer = 0 To muestras - 1
                    For sy As Integer = 0 To muestras - 1

                        'hacemos que se pueda interrumpir
                        AppHost.GetApplication().DoEvents()

                        z = RootLocator.Transform(Roots, muestra)
                        iteraciones = 0

                        'realizamos el ciclo
                        Do While iteraciones < MaxIterations AndAlso z.Modulus() <= EscapeRadius
                            ' Both parts are folded to their absolute values before each power
                            ' step, and then Offset is subtracted.
                            z = New Complex(Math.Abs(z.Real()), Math.Abs(z.Imaginary()))
                            z = Complex.Power(z, Exponent) - Offset
                            iteraciones = iteraciones + 1
                        Loop

                        ' The interior colour is used only when UseInteriorColor is on. Otherwise
                        ' points that never escaped take the palette colour for MaxIterations.
                        If iteraciones = MaxIterations AndAlso UseInteriorColor Then
                            'el punto pertenece al conjunto
                            rojo = rojo + ((InteriorColor.R / 255) ^ 2.2)
                            verde = verde + ((InteriorColor.G / 255) ^ 2.2)
                            azul = azul + ((InteriorColor.B / 255) ^ 2.2)

                        Else
                            'cogemos el color de la paleta y lo acumulamos
                            tono = ColorPalettes.GetWrappedColor(Palette.Colors(), iteraciones Mod Palette.Count(), PaletteOffset)
                            rojo = rojo + ((tono.R / 255) ^ 2.2)
                            verde = verde + ((tono.G / 255) ^ 2.2)
                            azul = azul + ((tono.B / 255) ^ 2.2)
                        End If

                        muestra = New Complex(muestra.Real(), muestra.Imaginary() - subPasoY)
                    Next

                    muestra = New Complex(muestra.Real() + subPasoX, cursor.Imaginary())
                Next

                'hacemos la media del resultado
                rojo = rojo / muestras ^ 2
                verde = verde / muestras ^ 2
                azul = azul / muestras ^ 2

                ' Each channel was summed in linear light by raising it to 2.2, and raising the
                ' mean to 1/2.2 brings it back to gamma space. A pixel that is half black and half
                ' white gives 0.5 ^ 0.4545 × 255 ≈ 186, not the 128 a plain average would give.
                rojo = (rojo ^ 0.45454545454545453) * 255
                verde = (verde ^ 0.45454545454545453) * 255
                azul = (azul ^ 0.45454545454545453) * 255

                'añadimos el pixel a la imagen
                Canvas.SetPixel(columna, fila, Color.FromArgb(
                             CInt(rojo), CInt(verde), CInt(azul)))

                'bajamos el cursor una fila
                cursor = New Complex(cursor.Real(), cursor.Imaginary() - pasoY)

            Next

            'hemos acabado una columna
            CurrentColumn = columna + 1

            'cambiamos el texto de la ventana
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            'refrescamos la imagen
            If RefreshWhileRendering Then GetPictureBox().Refresh()

            'comprobamos si se ha pedido cancelar
            If CancelRequested Then
                Exit For
            End If

            'iniciamos el cursor en la siguiente columna
            cursor = New Complex(cursor.Real() + pasoX, MaxImaginary)

        Next

        'hemos acabado el escaneo, comprobamos la cancelación
        If CancelRequested Then
            CancelRequested = False
        Else
            'hemos acabado sin cancelar, reiniciamos la columna
            CurrentColumn = 0
        End If
    End Sub

    Private Sub RenderSupersampledNormalized()

        Dim azul As Double
        Dim tono As Color 'color de los píxeles
        Dim verde As Double,
            subPasoY As Double,
            pasoY As Double,
            subPasoX As Double,
            pasoX As Double
        Dim iteraciones As Integer = 0

        pasoX = (MaxReal - MinReal) / (Canvas.Width - 1)
        pasoY = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        Dim rojo As Double
        Dim muestras As Integer
        Dim muestra, z As Complex
        'el cursor empieza en la columna actual
        Dim cursor As New Complex(MinReal + pasoX * CurrentColumn, MaxImaginary)
        z = New Complex(cursor.Real(), cursor.Imaginary())

        'resolución del cálculo
        muestras = Samples

        muestra = New Complex(0, 0)

        subPasoX = (pasoX / muestras)
        subPasoY = (pasoY / muestras)

        For columna As Integer = CurrentColumn To Canvas.Width - 1
            For fila As Integer = 0 To Canvas.Height - 1
                'ponemos el cursor de muestreo en el origen del pixel
                muestra = cursor

                'acumulamos todos los valores para hacer la media
                rojo = 0
                verde = 0
                azul = 0

                For sx As Integer = 0 To muestras - 1
                    For sy As Integer = 0 To muestras - 1

                        'hacemos que se pueda interrumpir
                        AppHost.GetApplication().DoEvents()

                        ' This is the only step that differs from RenderSupersampled: the
                        ' transformed starting point goes through Complex.Normalize.
                        z = Complex.Invert(RootLocator.Transform(Roots, muestra))
                        iteraciones = 0

                        'realizamos el ciclo
                        Do While iteraciones < MaxIterations AndAlso z.Modulus() <= EscapeRadius
                            z = New Complex(Math.Abs(z.Real()), Math.Abs(z.Imaginary()))
                            z = Complex.Power(z, Exponent) - Offset
                            iteraciones = iteraciones + 1
                        Loop

                        If iteraciones = MaxIterations AndAlso UseInteriorColor Then
                            'el punto pertenece al conjunto
                            rojo = rojo + ((InteriorColor.R / 255) ^ 2.2)
                            verde = verde + ((InteriorColor.G / 255) ^ 2.2)
                            azul = azul + ((InteriorColor.B / 255) ^ 2.2)
                        Else
                            'cogemos el color de la paleta y lo acumulamos
                            tono = ColorPalettes.GetWrappedColor(Palette.Colors(), iteraciones Mod Palette.Count(), PaletteOffset)
                            rojo = rojo + ((tono.R / 255) ^ 2.2)
                            verde = verde + ((tono.G / 255) ^ 2.2)
                            azul = azul + ((tono.B / 255) ^ 2.2)
                        End If

                        muestra = New Complex(muestra.Real(), muestra.Imaginary() - subPasoY)
                    Next

                    muestra = New Complex(muestra.Real() + subPasoX, cursor.Imaginary())
                Next

                'hacemos la media del resultado
                rojo = rojo / muestras ^ 2
                verde = verde / muestras ^ 2
                azul = azul / muestras ^ 2

                rojo = (rojo ^ 0.45454545454545453) * 255
                verde = (verde ^ 0.45454545454545453) * 255
                azul = (azul ^ 0.45454545454545453) * 255

                'añadimos el pixel a la imagen
                Canvas.SetPixel(columna, fila, Color.FromArgb(
                             CInt(rojo), CInt(verde), CInt(azul)))

                'bajamos el cursor una fila
                cursor = New Complex(cursor.Real(), cursor.Imaginary() - pasoY)

            Next

            'hemos acabado una columna
            CurrentColumn = columna + 1

            'cambiamos el texto de la ventana
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            'refrescamos la imagen
            If RefreshWhileRendering Then GetPictureBox().Refresh()

            'comprobamos si se ha pedido cancelar
            If CancelRequested Then
                Exit For
            End If

            'iniciamos el cursor en la siguiente columna
            cursor = New Complex(cursor.Real() + pasoX, MaxImaginary)

        Next

        'hemos acabado el escaneo, comprobamos la cancelación
        If CancelRequested Then
            CancelRequested = False
        Else
            'hemos acabado sin cancelar, reiniciamos la columna
            CurrentColumn = 0
        End If
    End Sub

    Private Sub RenderEscapeColors()

        Dim punto As Point
        Dim azul As Double
        Dim tono As Color 'color de los píxeles
        Dim verde As Double,
            subPasoY As Double,
            pasoY As Double,
            subPasoX As Double,
            pasoX As Double
        Dim iteraciones As Integer = 0

        pasoX = (MaxReal - MinReal) / (Canvas.Width - 1)
        pasoY = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        Dim rojo As Double
        Dim muestras As Integer
        Dim muestra, z As Complex
        'el cursor empieza en la columna actual
        Dim cursor As New Complex(MinReal + pasoX * CurrentColumn, MaxImaginary)
        z = New Complex(cursor.Real(), cursor.Imaginary())

        'resolución del cálculo
        muestras = Samples

        muestra = New Complex(0, 0)

        subPasoX = (pasoX / muestras)
        subPasoY = (pasoY / muestras)

        punto = New Point(-1, 0)
        tono = Color.Black

        For columna As Integer = CurrentColumn To Canvas.Width - 1
            For fila As Integer = 0 To Canvas.Height - 1
                'ponemos el cursor de muestreo en el origen del pixel
                muestra = cursor

                'acumulamos todos los valores para hacer la media
                rojo = 0
                verde = 0
                azul = 0

                For sx As Integer = 0 To muestras - 1
                    For sy As Integer = 0 To muestras - 1

                        'hacemos que se pueda interrumpir
                        AppHost.GetApplication().DoEvents()

                        ' Sampling, averaging and gamma work as in the other two loops. Here the
                        ' iteration also stops as soon as MapToPixel gives a point whose X is not
                        ' -1, and the colour comes from GetPixelColor instead of the palette.
                        z = Complex.Invert(RootLocator.Transform(Roots, muestra))
                        iteraciones = 0
                        ' -1 marks that no point inside the image has been reached yet. It must be
                        ' reset for every sample, or the loop would stop at once.
                        punto.X = -1

                        'realizamos el ciclo hasta que el punto caiga dentro de la imagen
                        Do While iteraciones < MaxIterations AndAlso (z.Modulus() <= EscapeRadius _
                        AndAlso punto.X = -1)
                            z = New Complex(Math.Abs(z.Real()), Math.Abs(z.Imaginary()))
                            z = Complex.Power(z, Exponent) - Offset
                            punto = MapToPixel(z)
                            iteraciones = iteraciones + 1
                        Loop

                        ' A sample that reaches a pixel on exactly the last allowed iteration also
                        ' ends with iteraciones = MaxIterations, so it takes the interior colour.
                        If iteraciones = MaxIterations AndAlso UseInteriorColor Then
                            'el punto pertenece al conjunto
                            rojo = rojo + ((InteriorColor.R / 255) ^ 2.2)
                            verde = verde + ((InteriorColor.G / 255) ^ 2.2)
                            azul = azul + ((InteriorColor.B / 255) ^ 2.2)
                        Else
                            'cogemos el color del pixel alcanzado y lo acumulamos
                            tono = GetPixelColor(punto, iteraciones)
                            rojo = rojo + ((tono.R / 255) ^ 2.2)
                            verde = verde + ((tono.G / 255) ^ 2.2)
                            azul = azul + ((tono.B / 255) ^ 2.2)
                        End If

                        muestra = New Complex(muestra.Real(), muestra.Imaginary() - subPasoY)
                    Next

                    muestra = New Complex(muestra.Real() + subPasoX, cursor.Imaginary())
                Next

                'hacemos la media del resultado
                rojo = rojo / muestras ^ 2
                verde = verde / muestras ^ 2
                azul = azul / muestras ^ 2

                rojo = (rojo ^ 0.45454545454545453) * 255
                verde = (verde ^ 0.45454545454545453) * 255
                azul = (azul ^ 0.45454545454545453) * 255

                'añadimos el pixel a la imagen
                Canvas.SetPixel(columna, fila, Color.FromArgb(
                             CInt(rojo), CInt(verde), CInt(azul)))

                'bajamos el cursor una fila
                cursor = New Complex(cursor.Real(), cursor.Imaginary() - pasoY)

            Next

            'hemos acabado una columna
            CurrentColumn = columna + 1

            'cambiamos el texto de la ventana
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            'refrescamos la imagen
            If RefreshWhileRendering Then GetPictureBox().Refresh()

            'comprobamos si se ha pedido cancelar
            If CancelRequested Then
                Exit For
            End If

            'iniciamos el cursor en la siguiente columna
            cursor = New Complex(cursor.Real() + pasoX, MaxImaginary)

        Next

        'hemos acabado el escaneo, comprobamos la cancelación
        If CancelRequested Then
            CancelRequested = False
        Else
            'hemos acabado sin cancelar, reiniciamos la columna
            CurrentColumn = 0
        End If

    End Sub

End Class
