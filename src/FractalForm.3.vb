Imports System.IO
Imports System.Math
Imports System.Globalization
Imports System.Resources

Partial Friend NotInheritable Class FractalForm
    Inherits Form

#Region "Declaraciones"
    '******************************************************************************************
    ' DECLARACIONES
    '******************************************************************************************

#Region "Variables y objetos privados"
    '******************************************************************************************
    '   OBJETOS PRIVADOS
    '******************************************************************************************

    ' Objeto para facilitar el acceso a recursos internacionalizados


#End Region

#Region "Variables y objetos friend"
    '******************************************************************************************
    '   VARIABLES FRIEND
    '******************************************************************************************

    ' Niveles máximos de iteraciones

    ' Criterio de acotación

    ' Iterador

    ' Indica si se usa el color de relleno

    ' Color de relleno

    ' Muestra la imagen mientras se pinta

    ' Guarda cada imagen en disco para la posterior generación de películas

    ' Vector de puntos

    ' Modo de repetición del pintado

    ' Algoritmo generador de color para la semilla a pintar

    ' Identificador del algoritmo generador de color para la semilla a pintar (se identifica como un número)

    ' Nombre del algoritmo generador de color para la semilla a pintar

    ' Cantidad de pixeles completados

    ' Indica que se pinta en modo por lotes

    ' Indica que el proceso de pintado se ha iniciado

    ' Límites del dominio

    ' Menus de historial

    ' Indica si hay que restaurar la ventana maximizada

    ' Referencia al bitmap sobre el que se pinta

    ' Escalas de color actuales

    ' Numero del color que se asigna a cada escala de colores

    ' Modo de suavizado

    ' Coordenadas del punto sobre el cual debe trabajar el algorítmo del antialias

    ' Zoom del antialias

    ' Color de relleno del antialias

    ' Nombre del bitmap de fondo

    ' Bitmap de fondo

    ' Número de la última imagen guardada


    ' Nombre de la carpeta


#End Region

#Region "Variables y objetos públicos"
    '******************************************************************************************
    '   VARIABLES PUBLIC
    '******************************************************************************************

    ' Barras de Status que hay que actualizar

#End Region

#End Region

#Region "Funcions"

    ''' <summary>
    ''' e is the client width and [as] the client height. SetClientSizeCore sets them without going
    ''' through the ClientSize property.
    ''' </summary>
    Friend Sub ResizeClientArea(ByVal width As Integer, ByVal height As Integer)
        SetClientSizeCore(width, height)
    End Sub

    '******************************************************************************************
    ' Pintado
    '******************************************************************************************
    ' Esta función es el método de acceso a las funciones de pintado para todos los iteradores
    ' Entrada de parámetros:
    ' rescale: Activa el ajuste de escala a los nuevos parámetros
    ' addToHistory: Activa el repintado de los menus secundarios
    ' setLoadLevel: Activa el ajuste del nivel de carga
    '******************************************************************************************
    Friend Sub Render( _
      ByVal rescale As Boolean, _
      ByVal addToHistory As Boolean, _
      ByVal setLoadLevel As Boolean, _
      ByVal continuing As Boolean)

        ' Si ya se está pintando o si no hay espacio visible terminamos
        If CloseLocked And Not BatchMode Or Canvas.Width = 0 Or Canvas.Height = 0 Then Exit Sub

        ' Actualizamos las barras de status
        UpdateTitle()

        ' Restablecemos el icono que asociamos a las ventanas en el administrador de ventanas
        Me.Icon = LocalizedResources.GetIcon02()

        ' Si no hemos comenzado el proceso de pintado de la ventana, iniciamos el modo pintado
        If Not CloseLocked Then
            ' SetBusyState sets CloseLocked, so this runs only on the first call of a batch. In
            ' batch mode the guard above lets later calls through while the lock is held.
            SetBusyState(True)
            ' Both this call and the one at the end pass False, which selects LoadLevel.COMPLETO.
            If setLoadLevel Then SetDetailLevel(False)
        End If

        ' Si solicitan usar un sample como fondo de la imagen lo cargamos
        If Mode2 = KindTextConverter.ItemKind.CAF_FONDO_SAMPLE Then
            If BitmapFileName <> LocalizedResources.GetString06() Then
                ' Any file name other than the one returned by GetString06 is loaded from the
                ' example folder. That name comes from the embedded resources instead.
                Snapshot = New Bitmap(AppPaths.ExampleDirectory & StringDecoder.GetText(-671537927) & BitmapFileName)
            Else
                Snapshot = LocalizedResources.GetBitmap30()
            End If
        ElseIf Not IsNothing(Snapshot) Then
            ' The old background bitmap is disposed whenever another smoothing mode is active.
            Snapshot.Dispose()
        End If


        ' Sólo actualizamos el bitmap en el control si el bitmap sobre el que pintaremos es distinto
        ' de 0 en dimensiones. Para ello hay que controlar que no esté minimizada
        ' En caso que debamos cambiar la escala o las dimensiones de la ventana cambiamos el bitmap
        ' y redimensionamos el control
        If rescale And (Not WindowState = FormWindowState.Minimized) And GetPictureBox().ClientSize.Width > 0 And GetPictureBox().ClientSize.Height > 0 Then
            ' The control is detached from the old canvas before a new one is created at the
            ' current client size.
            GetPictureBox().Image = Nothing
            If Not IsNothing(Canvas) Then Canvas.Dispose()
            ' The 32 bpp RGB format has no alpha channel, so every pixel drawn on the canvas is
            ' opaque. (Mono does not show a 24 bpp image that fills the picture box.)
            Canvas = New Bitmap(GetPictureBox().ClientSize.Width, GetPictureBox().ClientSize.Height, Imaging.PixelFormat.Format32bppRgb)

            ' Reseteamos el bitmap y sus atributos de edición
            Dim grfx As Graphics = Graphics.FromImage(Canvas)
            grfx.Clear(Color.Black)
            grfx.Dispose()

            ' Forzamos la visibilidad del control para hacerlo aparecer inmediatamente
            GetPictureBox().Refresh()

        End If

        ' Mostramos el bitmap mientras se pinta
        If RefreshWhileRendering Then GetPictureBox().Image = Canvas

        ' Ajustamos el dominio a la ventana y comprobamos el modo de repetición
        AdjustAspectRatio()
        ' And binds tighter than Or, so this reads
        ' Mode = No Or (Mode = OnceMore And Not continuing). A plain pass draws one sample, and
        ' OnceMore that is not a continuation falls back to No.
        ' Any other mode, or OnceMore on a continuation, draws CByte(Quality) samples, and
        ' OnceMore turns into Once.
        If Mode = RepeatChoice.No Or Mode = RepeatChoice.OnceMore And Not continuing Then
            Samples = 1
            If Mode = RepeatChoice.OnceMore Then Mode = RepeatChoice.No
        Else
            Samples = CByte(Quality)
            If Mode = RepeatChoice.OnceMore Then Mode = RepeatChoice.Once
        End If

        ' Si esta llamada no debe ser usada para efectuar desplazamientos ponemos a cero
        ' la variable que controla los desplazamientos
        If Not continuing Then CurrentColumn = 0


        ' Pintamos
        DispatchRender()

        ' Si se trata de un iterador geométrico recalculamos la coordenada
        ' a tratar en la siguiente iteración
        If FlagsHelper.IsMandelbrotType(ActiveTool) Then
            ' The center is taken as Max - span / 2, which is the midpoint of the domain. For a
            ' real range of -2 to 1 the center is 1 - 3 / 2 = -0.5. Offset is rewritten only for
            ' kinds where FlagsHelper.IsMandelbrotType is true.
            Offset = RootLocator.Transform(Roots, New Complex(MaxReal - (MaxReal - MinReal) / 2, MaxImaginary - (MaxImaginary - MinImaginary) / 2))
        End If

        ' Actualizamos el control
        GetPictureBox().Image = Canvas

        ' Si el modo de guardado está activado mantenemos un volcado de la imagen
        ' en el disco para la posterior generación de películas
        If SaveSnapshots AndAlso CurrentColumn = 0 Then
            ' Guardamos el bitmap en la carpeta
            Try
                ' Frames are written only when CurrentColumn is 0, so a pass that stopped partway
                ' is not saved. Frames go to a folder named Author under the library data
                ' directory, and the folder is created on first use.
                Dim framesFolder As New DirectoryInfo(AppPaths.LibraryDataDirectory & StringDecoder.GetText(-671537927) & Author)
                If Not framesFolder.Exists Then framesFolder.Create()
                ' The loop raises Revision until the file name is free, so a frame never
                ' overwrites one already on disk. DoEvents keeps the window responsive while it
                ' scans a folder that holds many frames.
                While File.Exists(framesFolder.FullName & StringDecoder.GetText(-671537927) & Author & StringDecoder.GetText(-671543668) & Format(Revision, StringDecoder.GetText(-671539567)) & StringDecoder.GetText(-671539553))
                    AppHost.Application.DoEvents()
                    Revision += 1
                End While

                ' This must build the same name that the loop above found free. If the two
                ' expressions differ, the file can land on an existing frame.
                Canvas.Save(framesFolder.FullName & StringDecoder.GetText(-671537927) & Author & StringDecoder.GetText(-671543668) & Format(Revision, StringDecoder.GetText(-671539567)) & StringDecoder.GetText(-671539553), Imaging.ImageFormat.Png)

            Catch When Err.Number <> 0
                ' A failure to create the folder or write the file is shown to the user, and the
                ' render still finishes normally.
                MsgBox(Err.Description, MsgBoxStyle.Exclamation, Resources.GetString(StringDecoder.GetText(-671537113), LocalizationSettings._primaryCulture))
            End Try
        End If

        ' Pintamos los historiales si la variable 'addToHistory' así lo indica 
        If addToHistory Then
            ' Select Case True takes the first flag that matches, so each render updates at most
            ' one history menu.
            Select Case True
                Case FlagsHelper.IsMandelbrotOrJulia(ActiveTool)
                    ExportParameters(GripTop, False)
                Case FlagsHelper.IsPhoenix(ActiveTool)
                    ExportParameters(GripBottom, False)
                Case FlagsHelper.IsRootFinding(ActiveTool)
                    ExportParameters(GripCenter, False)
                Case FlagsHelper.IsNova(ActiveTool)
                    ExportParameters(GripRight, False)
                Case FlagsHelper.IsBurningShip(ActiveTool)
                    ExportParameters(GripLeft, False)
                Case FlagsHelper.IsBifurcation(ActiveTool)
                    ExportParameters(GripNorth, False)
                Case FlagsHelper.IsBuddhabrot(ActiveTool)
                    ExportParameters(GripSouth, False)
            End Select
        End If

        ' Si esto es la secuela de un pintado en modo acumulativo pasamos a modo sólo
        If Mode = RepeatChoice.Once And Not CurrentColumn = 0 Then
            ' This closes the repeat cycle with the step above. A Once pass that stopped partway
            ' (CurrentColumn not 0) goes back to OnceMore so that the next continuing call can
            ' resume it. A Once pass that finished drops to No.
            Mode = RepeatChoice.OnceMore
        ElseIf Mode = RepeatChoice.Once Then
            Mode = RepeatChoice.No
        End If


        ' Si no estamos en modo por lotes salimos del modo pintado
        If Not BatchMode Then
            ' In batch mode the window stays busy between calls, and the caller is responsible for
            ' leaving that state.
            SetBusyState(False)
            ' The title is refreshed again so that it reflects CurrentColumn after the pass.
            UpdateTitle()
        End If


        If setLoadLevel Then SetDetailLevel(False)

    End Sub

    '******************************************************************************************
    ' Pintado
    '******************************************************************************************
    ' Función auxiliar para la llamada a la función de pintado del iterador correspondiente
    ' Dado que pintar es universal (y no sólo aplica a un tipo de iterador), esta función 
    ' sirve para abstraer el código del lugar donde se invocan los métodos numéricos para 
    ' facilitar la portabilidad a otros iteradores simplemente modificando las llamadas a los 
    ' métodos numéricos
    '******************************************************************************************

    Private Sub DispatchRender()

        ' Each iterating kind has two renderers. The one used depends only on whether Mode2 is
        ' CAF_SIN_SUAVIZADO. The bifurcation and Buddhabrot kinds ignore Mode2, and any kind not
        ' listed draws nothing.
        Select Case ActiveTool
            Case FractalKind.MANDELBROT2
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderSeededRows()
                Else
                    RenderMultibrot()
                End If
            Case FractalKind.MANDELBROT
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderSeededColumns()
                Else
                    RenderMultibrot()
                End If
            Case FractalKind.MANDELBROTI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderOrbitColumns()
                Else
                    RenderOrbitRows()
                End If

            Case FractalKind.JULIA2
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderPointwiseColumns()
                Else
                    RenderTrapColumnsAlternate()
                End If
            Case FractalKind.JULIA
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderEscapeTime()
                Else
                    RenderTrapColumnsAlternate()
                End If
            Case FractalKind.JULIAI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderPointwiseRows()
                Else
                    RenderTrapColumns()
                End If

            Case FractalKind.PHOENIXM
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderEscapeTimeShifted()
                Else
                    RenderSupersampledFixed()
                End If
            Case FractalKind.PHOENIXMI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderSupersampledOrbit()
                Else
                    RenderSupersampledTrapped()
                End If
            Case FractalKind.PHOENIXJ
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderOrbitEscape()
                Else
                    RenderEscapeTimePointsWrapped()
                End If
            Case FractalKind.PHOENIXJI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderOrbitEscapeWrapped()
                Else
                    RenderEscapeTimePoints()
                End If

            Case FractalKind.BURNINGSHIPM
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderAbsPower()
                Else
                    RenderEscape()
                End If
            Case FractalKind.BURNINGSHIPMI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderAbsTransformed()
                Else
                    RenderTransformedEscape()
                End If
            Case FractalKind.BURNINGSHIPJ
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderSupersampled()
                Else
                    RenderBurningShip()
                End If
            Case FractalKind.BURNINGSHIPJI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderSupersampledNormalized()
                Else
                    RenderEscapeColors()
                End If

            Case FractalKind.NEWTON
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderNewtonRoots()
                Else
                    RenderNewtonEscapeTimesDirect()
                End If
            Case FractalKind.NEWTONI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderNewtonRootsFromPoint()
                Else
                    RenderNewtonEscapeTimes()
                End If

            Case FractalKind.HALLEY
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderNewton()
                Else
                    RenderNewtonQuadraticPlain()
                End If
            Case FractalKind.HALLEYI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderNewtonCached()
                Else
                    RenderNewtonQuadratic()
                End If

            Case FractalKind.SECANTE
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderPlain()
                Else
                    RenderPointTraceFast()
                End If

            Case FractalKind.SECANTEI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderPlainWrapped()
                Else
                    RenderPointTrace()
                End If

            Case FractalKind.HOUSEHOLDER
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderHalleyCubic()
                Else
                    RenderNewtonCubicPlain()
                End If
            Case FractalKind.HOUSEHOLDERI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderHalleyCubicPlain()
                Else
                    RenderNewtonCubic()
                End If

            Case FractalKind.SCHRODER
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderNewtonSupersampled()
                Else
                    RenderPointFixed()
                End If
            Case FractalKind.SCHRODERI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderNewtonFixed()
                Else
                    RenderPointSupersampled()
                End If

            Case FractalKind.STEFFENSEN
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderReversed()
                Else
                    RenderSupersampled2()
                End If

            Case FractalKind.STEFFENSENI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderReversedFast()
                Else
                    RenderReversedPointTrace()
                End If

            Case FractalKind.NOVAMN
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderNewtonWithPalette()
                Else
                    RenderHalleyTrackingFromColumn()
                End If

            Case FractalKind.NOVAMNI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderNewtonTrackedByRow()
                Else
                    RenderHalleyTrackingByRow()
                End If
            Case FractalKind.NOVAJN
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderNewtonColorMap()
                Else
                    RenderNewtonEarlyExitCopy()
                End If

            Case FractalKind.NOVAJNI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderNewton2()
                Else
                    RenderNewtonEarlyExit()
                End If

            Case FractalKind.NOVAMH
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderHalleyColumns()
                Else
                    RenderHalleyWithRootTracking()
                End If
            Case FractalKind.NOVAMHI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderHalleyRows()
                Else
                    RenderHalleyRootColumns()
                End If
            Case FractalKind.NOVAJH
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderHalleyRoots()
                Else
                    RenderHalleyPointTraceDirect()
                End If

            Case FractalKind.NOVAJHI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderHalleyRootsFromPoint()
                Else
                    RenderHalleyPointTrace()
                End If
            Case FractalKind.NOVAMHO
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderNewtonColumns()
                Else
                    RenderNewtonRootRows()
                End If

            Case FractalKind.NOVAMHOI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderNewtonRows()
                Else
                    RenderNewtonRootColumns()
                End If

            Case FractalKind.NOVAJHO
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderHalleyColorMap()
                Else
                    RenderNewtonPointTraceDirect()
                End If

            Case FractalKind.NOVAJHOI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderHalleyColorMapWrapped()
                Else
                    RenderNewtonPointTrace()
                End If
            Case FractalKind.NOVAMSC
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderHalleyWithPalette()
                Else
                    RenderNewtonRootsByRow()
                End If

            Case FractalKind.NOVAMSCI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderNewtonFromRowOrigin()
                Else
                    RenderNewtonRoots2()
                End If

            Case FractalKind.NOVAJSC
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderHalley()
                Else
                    RenderHalleyEarlyExitCopy()
                End If

            Case FractalKind.NOVAJSCI
                If Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO Then
                    RenderHalleyCopy()
                Else
                    RenderHalleyEarlyExit()
                End If

            Case FractalKind.BIFMANDELBROT
                RenderPowerOrbit()

            Case FractalKind.BIFLOGISTICA
                RenderLogisticDiagram()

            Case FractalKind.BIFLYAPUNOVL
                RenderSelected(FractalKind.BIFLOGISTICA)

            Case FractalKind.BIFLYAPUNOVM
                RenderSelected(FractalKind.BIFMANDELBROT)

            Case FractalKind.BUDDHABROT
                RenderBuddhabrot(False)

            Case FractalKind.ANTIBUDDHABROT
                RenderBuddhabrot(True)

        End Select

    End Sub


    '******************************************************************************************
    ' Activa el modo de ventana en pintado
    '******************************************************************************************
    ' Cambia el puntero
    ' Desactiva el movimiento de ventana y el redimensionamiento
    ' Entrada de parámetros:
    ' busy: True activa el modo pintado, False desactiva el modo pintado
    '******************************************************************************************

    Friend Sub SetBusyState(ByVal busy As Boolean)

        If busy Then

            ' The lock is set before anything else, and on the way out it is cleared last. This
            ' keeps the guard in Render closed for the whole busy period.
            CloseLocked = True
            ' This clears a cancel request left over from an earlier render, so it does not stop
            ' the new one.
            CancelRequested = False

            ' Cambiamos el puntero para indicar que la ventana está ocupada
            Me.Cursor = Cursors.WaitCursor

            ' Desactivamos el movimiento de ventana y el redimensionamiento a partir de ahora
            GetPictureBox().Enabled = False
            Me.MaximizeBox = False
            ' The control box is hidden only for a maximized window.
            Me.ControlBox = IIf(Me.WindowState = FormWindowState.Maximized, False, True)
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            ' A maximized MDI child fills the parent, so the parent's resizing is locked as well.
            If Me.WindowState = FormWindowState.Maximized Then
                Me.ParentForm.MaximizeBox = False
                Me.ParentForm.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            End If

        ElseIf Not busy Then

            ' Restablecemos el puntero normal
            Me.Cursor = Cursors.Default

            ' Activamos el movimiento de ventana y el redimensionamiento a partir de ahora
            GetPictureBox().Enabled = True
            Me.MaximizeBox = True
            Me.ControlBox = True
            ' If another MDI child is active and maximized, it is minimized and this window is set
            ' to normal.
            If Not IsNothing(Me.ParentForm.ActiveMdiChild) AndAlso Not Equals(Me.ParentForm.ActiveMdiChild, Me) Then
                If Me.ParentForm.ActiveMdiChild.WindowState = FormWindowState.Maximized Then
                    Me.ParentForm.ActiveMdiChild.WindowState = FormWindowState.Minimized
                    Me.WindowState = FormWindowState.Normal
                End If
            End If
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable

            ' Recordamos si la ventana contenedora está minimizada mientras esta ventana está maximizada
            RestoreMaximized = Me.ParentForm.WindowState = FormWindowState.Minimized And Me.WindowState = FormWindowState.Maximized
            ' The parent's resizing is restored only if it had been turned off.
            If Not Me.ParentForm.MaximizeBox Then
                Me.ParentForm.MaximizeBox = True
                Me.ParentForm.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            End If

            ' Si estamos desactivando el modo pintado el último paso es señalizarlo
            CloseLocked = False

        End If

    End Sub

    '******************************************************************************************
    ' Coloca todos los datos de interes en los campos correspondientes
    ' de un objeto FractalRenderer que se pasa como parámetro
    '******************************************************************************************
    ' Entrada de parámetros:
    ' history: Objeto de tipo FractalRenderer (menú) que se va a actualizar
    ' withImage: Determina si hay que incluir la imagen del conjunto en el historial
    '******************************************************************************************
    Friend Sub ExportParameters(ByVal history As FractalRenderer, ByVal withImage As Boolean)

        ' Metemos en las variables las representaciones del dominio, la iteración actual y el color
        Dim offsetText As String = RootLocator.ComplexToString(Offset)
        Dim colorAndTrapText, momentumText As String
        Dim record() As String
        Dim imageText As String
        Dim relaxationText As String
        Dim kindText As String
        Dim initialText As String = RootLocator.ComplexToString(InitialValue)
        relaxationText = RootLocator.ComplexToString(Relaxation)
        momentumText = RootLocator.ComplexToString(Momentum)

        ' Parámetros del colores
        Dim colorText As Object = String.Concat(UCase(Palette.GetName()) & StringDecoder.GetText(-671535737), CStr(PaletteOffset)) & IIf(UseInteriorColor, StringDecoder.GetText(-671533931) & ColorPalettes.FormatColor(InteriorColor, False, True), String.Empty)

        ' Parámetros del antialias
        colorAndTrapText = CStr(colorText & IIf(Not Mode2 = KindTextConverter.ItemKind.CAF_SIN_SUAVIZADO, StringDecoder.GetText(-671533921) & CByte(Mode2) & StringDecoder.GetText(-671535737) & SelectionRadius.ToString(NumeroEntero, LocalizationSettings._secondaryCulture) & StringDecoder.GetText(-671535737) & ColorPalettes.FormatColor(FallbackColor, False, True) & StringDecoder.GetText(-671535737) & BitmapFileName & StringDecoder.GetText(-671535737) & ColorMap.GetName() & StringDecoder.GetText(-671535737) & RootLocator.ComplexToString(Preview), String.Empty))

        ' Si hay que incluir la imagen generamos la cadena que la representa
        imageText = String.Empty
        If withImage Then
            ' The current image is encoded only on request. Otherwise the field stays an empty
            ' string.
            imageText = Cipher.Encode(GetPictureBox().Image, True, Cipher.ImageEncoding.NORMAL)
        End If

        ' Nombre del tipo de conjunto
        kindText = ActiveTool.ToString
        ' The mask text is appended only for kinds where FlagsHelper.UsesMask is true.
        Select Case True
            Case FlagsHelper.UsesMask(ActiveTool)
                kindText &= StringDecoder.GetText(-671535737) & MaskToString(Nothing)
        End Select

        ' Escribimos los datos en el objeto
        record = {String.Empty, MinReal.ToString(StringDecoder.GetText(-671535699), LocalizationSettings._secondaryCulture), MaxReal.ToString(StringDecoder.GetText(-671535699), LocalizationSettings._secondaryCulture), MinImaginary.ToString(StringDecoder.GetText(-671535699), LocalizationSettings._secondaryCulture), MaxImaginary.ToString(StringDecoder.GetText(-671535699), LocalizationSettings._secondaryCulture), CStr(MaxIterations), colorAndTrapText, kindText, Exponent.ToString(StringDecoder.GetText(-671535699), LocalizationSettings._secondaryCulture), offsetText, initialText, relaxationText, momentumText, RootLocator.RootsToString(Roots), Caption, imageText}
        ' Element 0 is empty. The order of the elements, from the bounds through to the image,
        ' must stay the same for every reader of this array. All Double values use the same format
        ' and culture.
        history.AddRecord(record)

    End Sub

    '******************************************************************************************
    ' Recalcula el dominio para adaptarse a la ventana
    '******************************************************************************************

    Private Function AdjustAspectRatio() As Boolean

        ' This widens one axis of the domain around its center so the domain matches the canvas
        ' aspect. It never narrows either axis. Example: a domain of -2..1 by -1..1 has aspect 2 /
        ' 3 and a 400 x 300 canvas has aspect 0.75, so the imaginary span becomes 3 * 0.75 = 2.25,
        ' which gives -1.125..1.125. MaxReal must differ from MinReal. The function assigns no
        ' return value, so it always returns False.
        Dim imaginarySpan As Double = 0
        Dim realSpan As Double = 0
        Dim half, asp_v, asp_d As Double
        half = 0
        asp_v = 0
        asp_d = 0

        ' Averiguamos cuales son los aspectos entre la geometria de la ventana del Form y el dominio
        asp_d = (MaxImaginary - MinImaginary) / (MaxReal - MinReal)
        ' The VB "/" operator divides as Double, so a 400 x 300 canvas gives 0.75 and not 0.
        ' Render returns early when the canvas has a zero dimension, so Width is never 0 here.
        asp_v = Canvas.Height / Canvas.Width

        ' Si el aspecto del dominio es mayor que el de la ventana hay que crecer el width
        If asp_d > asp_v Then
            realSpan = (MaxImaginary - MinImaginary) / asp_v
            half = (MinReal + MaxReal) / 2
            MinReal = half - realSpan / 2
            MaxReal = half + realSpan / 2
        ElseIf asp_d < asp_v Then
            ' Y viceversa
            imaginarySpan = (MaxReal - MinReal) * asp_v
            half = (MinImaginary + MaxImaginary) / 2
            MinImaginary = half - imaginarySpan / 2
            MaxImaginary = half + imaginarySpan / 2
        End If

    End Function

    '******************************************************************************************
    ' Determina si las coordenadas mínimas del dominio son inferiores a los mínimos que permite
    ' manejar la precisión del control de coma flotante
    '******************************************************************************************
    ' Entrada de parámetros:
    ' Valores del dominio para el que estamos pidiendo la comprobación
    '******************************************************************************************

    Friend Function IsPrecisionLimit(ByVal minImaginary As Double, ByVal maxImaginary As Double, ByVal minReal As Double, ByVal maxReal As Double) As Boolean

        ' This is True when one pixel step is too small to change the coordinate in Double.
        ' Example: with minImaginary = 1 and a span of 1e-17 over 300 rows, 1 + 3.3e-20 is still
        ' 1. Or evaluates both sides. The imaginary pair is split by Height and the real pair by
        ' Width.
        If minImaginary = minImaginary + (maxImaginary - minImaginary) / (Canvas.Height - 1) Or minReal = minReal + (maxReal - minReal) / (Canvas.Width - 1) Then
            Return True
        Else
            Return False
        End If
    End Function

    '******************************************************************************************
    ' Determina si las coordenadas mínimas del dominio son inferiores a los mínimos que permite
    ' manejar la precisión del control de coma flotante
    '******************************************************************************************
    '
    ' Las coordenadas son las del dominio
    '******************************************************************************************

    Friend Function FitAspectCheckPrecision(ByVal minImaginary As Double, ByVal maxImaginary As Double, ByVal minReal As Double, ByVal maxReal As Double) As Boolean

        ' This applies the same aspect widening as AdjustAspectRatio to the candidate bounds, then
        ' runs the precision test. The parameters are ByVal, so neither the caller's values nor
        ' the domain fields change. The sizes come from GetPictureBox().Height and Width, not from
        ' the canvas.
        Dim half As Double
        Dim imaginarySpan, realSpan, domainRatio, boxRatio As Double
        imaginarySpan = 0
        realSpan = 0
        domainRatio = 0
        boxRatio = 0

        ' Averiguamos que valor tenemos que usar para el multiplicador
        domainRatio = (maxImaginary - minImaginary) / (maxReal - minReal)
        boxRatio = GetPictureBox().Height / GetPictureBox().Width

        ' Comprobamos el multiplicador que vamos a usar
        If domainRatio > boxRatio Then
            realSpan = (maxImaginary - minImaginary) / boxRatio
            half = (minReal + maxReal) / 2
            minReal = half - realSpan / 2
            maxReal = half + realSpan / 2
        ElseIf domainRatio < boxRatio Then
            imaginarySpan = (maxReal - minReal) * boxRatio
            half = (minImaginary + maxImaginary) / 2
            minImaginary = half - imaginarySpan / 2
            maxImaginary = half + imaginarySpan / 2
        End If

        If minImaginary = minImaginary + (maxImaginary - minImaginary) / (GetPictureBox().Height - 1) Or minReal = minReal + (maxReal - minReal) / (GetPictureBox().Width - 1) Then
            Return True
        Else
            Return False
        End If
    End Function

    '******************************************************************************************
    ' Devuelve el nombre, según la localidad elegida en el Form, de un tipo de iterador pasado 
    ' como parámetro, o cadena vacia si es un nombre inválido 
    '******************************************************************************************
    ' Entrada de parámetros:
    ' kind: Indica el tipo de iterador
    ' forRecord: Indica si el nombre es el servido por el recurso internacionalizado o el usado por la 
    ' representación paramétrica
    '******************************************************************************************

    Friend Function GetFractalName(ByVal kind As FractalKind, ByVal forRecord As Boolean) As String
        ' With forRecord set, names come from a fixed culture, so stored parameters do not depend
        ' on the interface language. Some kinds return the same text in every culture.
        Dim culture As CultureInfo = If(forRecord, New CultureInfo(StringDecoder.GetText(-671535729)), LocalizationSettings._primaryCulture)

        Select Case kind

            Case FractalKind.MANDELBROT2, FractalKind.MANDELBROT
                Return StringDecoder.GetText(-671539203)
            Case FractalKind.MANDELBROTI
                Return Resources.GetString(StringDecoder.GetText(-671539480), culture)

            Case FractalKind.JULIA2, FractalKind.JULIA
                Return StringDecoder.GetText(-671539516)
            Case FractalKind.JULIAI
                Return Resources.GetString(StringDecoder.GetText(-671539504), culture)

            Case FractalKind.PHOENIXM
                Return StringDecoder.GetText(-671539671)
            Case FractalKind.PHOENIXMI
                Return Resources.GetString(StringDecoder.GetText(-671539710), culture)
            Case FractalKind.PHOENIXJ
                Return StringDecoder.GetText(-671539684)
            Case FractalKind.PHOENIXJI
                Return Resources.GetString(StringDecoder.GetText(-671539598), culture)

            Case FractalKind.BURNINGSHIPM
                Return StringDecoder.GetText(-671539636)
            Case FractalKind.BURNINGSHIPMI
                Return Resources.GetString(StringDecoder.GetText(-671540820), culture)

            Case FractalKind.BURNINGSHIPJ
                Return StringDecoder.GetText(-671540854)
            Case FractalKind.BURNINGSHIPJI
                Return Resources.GetString(StringDecoder.GetText(-671540761), culture)

            Case FractalKind.NEWTON
                Return StringDecoder.GetText(-671540795)
            Case FractalKind.NEWTONI
                Return Resources.GetString(StringDecoder.GetText(-671540778), culture)

            Case FractalKind.HALLEY
                Return StringDecoder.GetText(-671540946)
            Case FractalKind.HALLEYI
                Return Resources.GetString(StringDecoder.GetText(-671540989), culture)


            Case FractalKind.SECANTE
                Return Resources.GetString(StringDecoder.GetText(-671540965), culture)
            Case FractalKind.SECANTEI
                Return Resources.GetString(StringDecoder.GetText(-671540877), culture)

            Case FractalKind.HOUSEHOLDER
                Return StringDecoder.GetText(-671540918)
            Case FractalKind.HOUSEHOLDERI
                Return Resources.GetString(StringDecoder.GetText(-671541086), culture)

            Case FractalKind.SCHRODER
                Return StringDecoder.GetText(-671541119)
            Case FractalKind.SCHRODERI
                Return Resources.GetString(StringDecoder.GetText(-671541100), culture)

            Case FractalKind.STEFFENSEN
                Return StringDecoder.GetText(-671541010)
            Case FractalKind.STEFFENSENI
                Return Resources.GetString(StringDecoder.GetText(-671541049), culture)

            Case FractalKind.NOVAMN
                Return StringDecoder.GetText(-671541213)
            Case FractalKind.NOVAMNI
                Return Resources.GetString(StringDecoder.GetText(-671541248), culture)

            Case FractalKind.NOVAJN
                Return StringDecoder.GetText(-671541224)
            Case FractalKind.NOVAJNI
                Return Resources.GetString(StringDecoder.GetText(-671541134), culture)

            Case FractalKind.NOVAMH
                Return StringDecoder.GetText(-671541174)
            Case FractalKind.NOVAMHI
                Return Resources.GetString(StringDecoder.GetText(-671540309), culture)

            Case FractalKind.NOVAJH
                Return StringDecoder.GetText(-671540349)
            Case FractalKind.NOVAJHI
                Return Resources.GetString(StringDecoder.GetText(-671540323), culture)

            Case FractalKind.NOVAMHO
                Return StringDecoder.GetText(-671540235)
            Case FractalKind.NOVAMHOI
                Return Resources.GetString(StringDecoder.GetText(-671540263), culture)

            Case FractalKind.NOVAJHO
                Return StringDecoder.GetText(-671540432)
            Case FractalKind.NOVAJHOI
                Return Resources.GetString(StringDecoder.GetText(-671540463), culture)

            Case FractalKind.NOVAMSC
                Return StringDecoder.GetText(-671540376)
            Case FractalKind.NOVAMSCI
                Return Resources.GetString(StringDecoder.GetText(-671540405), culture)

            Case FractalKind.NOVAJSC
                Return StringDecoder.GetText(-671540574)
            Case FractalKind.NOVAJSCI
                Return Resources.GetString(StringDecoder.GetText(-671540546), culture)

            Case FractalKind.BIFMANDELBROT
                Return Resources.GetString(StringDecoder.GetText(-671540583), culture)

            Case FractalKind.BIFLOGISTICA
                Return Resources.GetString(StringDecoder.GetText(-671540489), culture)

            Case FractalKind.BIFLYAPUNOVL
                Return Resources.GetString(StringDecoder.GetText(-671540526), culture)

            Case FractalKind.BIFLYAPUNOVM
                Return StringDecoder.GetText(-671540687)

            Case FractalKind.BUDDHABROT
                Return StringDecoder.GetText(-671540723)

            Case FractalKind.ANTIBUDDHABROT
                Return StringDecoder.GetText(-671540708)

            ' An unknown kind gives an empty name.
            Case Else
                Return String.Empty
        End Select

    End Function

    ' Establece el nivel de carga
    Friend Sub SetDetailLevel(ByVal light As Boolean)
        ' True selects LoadLevel.LIGERO and False selects LoadLevel.COMPLETO.
        AppHost.Forms.MainForm.ApplyLayoutMode(CByte(IIf(light, LoadLevel.LIGERO, LoadLevel.COMPLETO)))
    End Sub

    '******************************************************************************************
    ' Actualiza las barras de estado para reflejar el estado del proceso
    '******************************************************************************************

    Friend Sub UpdateTitle()

        ' The Integer is converted to Boolean, so any nonzero column shows progress.
        If CurrentColumn Then
            Select Case True
                Case FlagsHelper.IsBuddhabrot(ActiveTool)
                    ' For kinds where FlagsHelper.IsBuddhabrot is true, progress is measured against
                    ' MaxIterations.
                    StatusParts(0) = LocalizationSettings.FormatValue(100.0 * CurrentColumn / MaxIterations, 2, False) & StringDecoder.GetText(-671546033)
                Case Else
                    ' Otherwise progress is the share of canvas columns done. Example: 200 of 800
                    ' gives 25.
                    StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            End Select
        Else
            StatusParts(0) = String.Empty
        End If

        ' StatusParts must hold at least two entries.
        StatusParts(1) = GetFractalName(ActiveTool, False)

        If Not BatchMode Then
            ' In batch mode the window title is left unchanged.
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))
        End If

    End Sub

    '******************************************************************************************
    ' Devuelve las coordenadas del píxel representativo de la coordenada del dominio
    '******************************************************************************************
    ' Entrada de parámetros:
    ' point: Coordenadas del punto en coordenadas del dominio
    ' Valor de retorno: Coordenadas del píxel representativo, o, [X]=-1 si el punto
    ' queda fuera del antialias
    '******************************************************************************************

    Private Function MapToPixel(ByVal point As Complex) As Point

        Dim half, halfHeight, halfWidth As Double
        Dim row, column As Integer
        Dim scale As Double
        half = 0
        halfHeight = 0
        halfWidth = 0
        scale = 0
        column = 0
        row = 0

        Select Case True

            Case Mode2 = KindTextConverter.ItemKind.CAF_COEFICIENTE_LUMINANCIA_X
                If Abs(point.Imaginary() - Preview.Imaginary()) <= SelectionRadius Then
                    ' The index grows linearly with distance: 0 at Preview and ColorMap.Count() - 1
                    ' at SelectionRadius. Example: a radius of 0.5, a Count() of 256 and a distance
                    ' of 0.25 give CInt(127.5) = 128, because CInt rounds halves to even. A result
                    ' of X = -1 means the point lies outside the antialias region.
                    MapToPixel = New Point(CInt(Abs(point.Imaginary() - Preview.Imaginary()) * (ColorMap.Count() - 1) / SelectionRadius))
                    Exit Function
                Else
                    MapToPixel = New Point(-1, 0)
                    Exit Function
                End If

            Case Mode2 = KindTextConverter.ItemKind.CAF_COEFICIENTE_LUMINANCIA_Y
                If Abs(point.Real() - Preview.Real()) <= SelectionRadius Then
                    MapToPixel = New Point(CInt(Abs(point.Real() - Preview.Real()) * (ColorMap.Count() - 1) / SelectionRadius))
                    Exit Function
                Else
                    MapToPixel = New Point(-1, 0)
                    Exit Function
                End If

            Case Mode2 = KindTextConverter.ItemKind.CAF_COEFICIENTE_LUMINANCIA_XY
                ' The test uses Or, so the point passes when either axis is within the radius. The
                ' smaller of the two distances is then never above SelectionRadius, and the index
                ' stays inside the map.
                If Abs(point.Real() - Preview.Real()) <= SelectionRadius Or Abs(point.Imaginary() - Preview.Imaginary()) <= SelectionRadius Then
                    MapToPixel = New Point(CInt(Min(Abs(point.Real() - Preview.Real()), Abs(point.Imaginary() - Preview.Imaginary())) * (ColorMap.Count() - 1) / SelectionRadius))
                    Exit Function
                Else
                    MapToPixel = New Point(-1, 0)
                    Exit Function
                End If

            Case Mode2 = KindTextConverter.ItemKind.CAF_COEFICIENTE_LUMINANCIA_XMY
                If Abs((point - Preview).Real() - (point - Preview).Imaginary()) <= SelectionRadius Then
                    MapToPixel = New Point(CInt(Abs((point - Preview).Real() - (point - Preview).Imaginary()) * (ColorMap.Count() - 1) / SelectionRadius))
                    Exit Function
                Else
                    MapToPixel = New Point(-1, 0)
                    Exit Function
                End If

            Case Mode2 = KindTextConverter.ItemKind.CAF_COEFICIENTE_LUMINANCIA_XPY

                If Abs((point - Preview).Real() + (point - Preview).Imaginary()) <= SelectionRadius Then
                    ' Indica que debe pintarse
                    MapToPixel = New Point(CInt(Abs((point - Preview).Real() + (point - Preview).Imaginary()) * (ColorMap.Count() - 1) / SelectionRadius))
                    Exit Function
                Else
                    MapToPixel = New Point(-1, 0)
                    Exit Function
                End If


            Case Mode2 = KindTextConverter.ItemKind.CAF_COEFICIENTE_LUMINANCIA_XZmY
                If Abs(Abs((point - Preview).Real()) - Abs((point - Preview).Imaginary())) <= SelectionRadius Then
                    MapToPixel = New Point(CInt(Abs(Abs((point - Preview).Real()) - Abs((point - Preview).Imaginary())) * (ColorMap.Count() - 1) / SelectionRadius))
                    Exit Function
                Else
                    MapToPixel = New Point(-1, 0)
                    Exit Function
                End If

            Case Mode2 = KindTextConverter.ItemKind.CAF_MAXIMO
                ' Pasamos el número de píxeles que abarca el dominio, de tal forma que el entero
                ' calculado vale para averiguar el color que hay que asignar en la escala del pixel
                If Max(Abs(point.Real() - Preview.Real()), Abs(point.Imaginary() - Preview.Imaginary())) <= SelectionRadius Then
                    MapToPixel = New Point(CInt(Max(Abs(point.Real() - Preview.Real()), Abs(point.Imaginary() - Preview.Imaginary())) * (ColorMap.Count() - 1) / SelectionRadius))
                    Exit Function
                Else
                    MapToPixel = New Point(-1, 0)
                    Exit Function
                End If

            Case Mode2 = KindTextConverter.ItemKind.CAF_MODULO_1
                If ((point - Preview).Magnitude() <= SelectionRadius) Then
                    MapToPixel = New Point(CInt((point - Preview).Magnitude() * (ColorMap.Count() - 1) / SelectionRadius))
                    Exit Function
                Else
                    MapToPixel = New Point(-1, 0)
                    Exit Function
                End If

            Case Mode2 = KindTextConverter.ItemKind.CAF_MAXIMO_LIMITADO_1
                ' Antialias isotropico de rango reducido

                half = SelectionRadius / 2
                ' Only a band from SelectionRadius / 2 to SelectionRadius is colored, and the
                ' index is rescaled over the half-width band. Example: with a radius of 0.4 the
                ' half is 0.2, so a distance of 0.3 maps to 0.5 * (ColorMap.Count() - 1).
                If Max(Abs(point.Real() - Preview.Real()), Abs(point.Imaginary() - Preview.Imaginary())) <= SelectionRadius And Max(Abs(point.Real() - Preview.Real()), Abs(point.Imaginary() - Preview.Imaginary())) >= SelectionRadius - half Then
                    MapToPixel = New Point(CInt((Max(Abs(point.Real() - Preview.Real()), Abs(point.Imaginary() - Preview.Imaginary())) - half) * (ColorMap.Count() - 1) / half))
                    Exit Function
                Else
                    MapToPixel = New Point(-1, 0)
                    Exit Function
                End If

            Case Mode2 = KindTextConverter.ItemKind.CAF_MODULO_LIMITADO_1
                ' Antialias multidireccional de rango reducido
                scale = SelectionRadius / 2

                ' This is the same band rule as the mode above, applied to (point - Preview).Magnitude().
                If (point - Preview).Magnitude() <= SelectionRadius And (point - Preview).Magnitude() >= SelectionRadius - scale Then
                    MapToPixel = New Point(CInt(((point - Preview).Magnitude() - scale) * (ColorMap.Count() - 1) / scale))
                    Exit Function
                Else
                    MapToPixel = New Point(-1, 0)
                    Exit Function
                End If


            Case Mode2 = KindTextConverter.ItemKind.CAF_FONDO_SAMPLE

                ' This gives the half-width of the rectangle that the bitmap covers. The longer
                ' side of the bitmap spans 2 * SelectionRadius and the other side keeps the bitmap
                ' aspect. Example: a 200 x 100 bitmap with a radius of 1 gives a half-width of 1
                ' and a half-height of 0.5.
                halfWidth = IIf(Snapshot.Width >= Snapshot.Height, SelectionRadius, Snapshot.Width * SelectionRadius / Snapshot.Height)
                halfHeight = IIf(Snapshot.Width >= Snapshot.Height, Snapshot.Height * SelectionRadius / Snapshot.Width, SelectionRadius)

                ' Comprobamos si el pixel pertenece al rectángulo
                If Abs(point.Real() - Preview.Real()) <= halfWidth And Abs(point.Imaginary() - Preview.Imaginary()) <= halfHeight Then
                    ' Retornamos las coordenadas del píxel del bitmap si pasa el test del color
                    half = (Snapshot.Width - 1) / (halfWidth * 2)
                    scale = (Snapshot.Height - 1) / (halfHeight * 2)
                    ' column and row are Integer, so each assignment rounds the Double, and the
                    ' value is rounded twice before use.
                    column = ((halfWidth + point.Real()) * half)
                    ' The vertical term is subtracted, so a higher imaginary value maps to a lower
                    ' bitmap row, which puts it nearer the top.
                    row = ((halfHeight - point.Imaginary()) * scale)
                    column = CInt(column - (Preview.Real() * half))
                    row = CInt(row + (Preview.Imaginary() * scale))
                    ' Bitmap pixels with alpha of 128 or less count as transparent and fall back
                    ' like points outside the rectangle. This mode signals outside with (-1, -1)
                    ' rather than (-1, 0).
                    If GetPixelColor(New Point(column, row), 0).A > 128 Then
                        MapToPixel = New Point(column, row)
                        Exit Function
                    Else
                        MapToPixel = New Point(-1, -1)
                        Exit Function
                    End If
                Else
                    MapToPixel = New Point(-1, -1)
                    Exit Function
                End If

        End Select
    End Function

    '******************************************************************************************
    ' Devuelve el color del punto identificado por las coordenadas de píxel
    '******************************************************************************************
    ' Entrada de parámetros:
    ' pixel: Punto, o, X=-1
    ' index: Número de escala
    '******************************************************************************************

    Private Function GetPixelColor(ByVal pixel As Point, ByVal index As Integer) As Color

        ' X = -1 covers every outside point, including the (-1, -1) points of the sample mode.
        If pixel.X = -1 Then
            ' Si el punto queda fuera del antialias usamos el color de relleno si es opaco,
            ' o el color de la escala en caso contrario
            If FallbackColor.A = 255 Then
                ' An opaque fallback color takes the place of the palette. Any alpha below 255
                ' makes the palette color by index show through instead.
                Return Color.FromArgb(CInt(FallbackColor.R), CInt(FallbackColor.G), CInt(FallbackColor.B))
            Else
                Return ColorPalettes.GetWrappedColor(Palette.GetColors(), index Mod Palette.Count(), PaletteOffset)
            End If

        ElseIf Not Mode2 = KindTextConverter.ItemKind.CAF_FONDO_SAMPLE Then
            ' The alpha of the color map is dropped, so these colors are always returned opaque.
            Return Color.FromArgb(CInt(ColorMap.GetColors()(pixel.X).R), CInt(ColorMap.GetColors()(pixel.X).G), CInt(ColorMap.GetColors()(pixel.X).B))

        ElseIf Mode2 = KindTextConverter.ItemKind.CAF_FONDO_SAMPLE Then
            Dim pixelColor As Color = Snapshot.GetPixel(pixel.X, pixel.Y)
            ' Unlike the other branches, this one keeps the alpha of the bitmap. MapToPixel reads
            ' that alpha for its transparency test.
            Return Color.FromArgb(CInt(pixelColor.A), CInt(Snapshot.GetPixel(pixel.X, pixel.Y).R), CInt(Snapshot.GetPixel(pixel.X, pixel.Y).G), CInt(Snapshot.GetPixel(pixel.X, pixel.Y).B))

        End If

    End Function

#End Region


End Class
