' Builds, refreshes and runs the menus of the main MDI window, and opens, sizes and closes its
' fractal child windows. On Load it finds the MdiClient and wires drag-and-drop on it and on the
' form. WireMenus attaches DropDownOpening handlers, which enable, check and relabel items from
' ActiveChild's state, and Click handlers, which change ActiveChild's settings and usually
' re-render it. ActiveChild, set by NewFractal and OnMdiChildActivate, is the state those handlers
' read, so a fractal window is created before any menu can open. The point library lives in
' ChildTags and is written to disk by RefreshPointMenus on every change; closing hibernates
' unfinished renders and polls a timer until running renders have stopped.
Imports System.Drawing.Imaging

Partial Friend NotInheritable Class MainForm
    Inherits Form

#Region "Menú Ventana"

    ''' <summary>
    ''' Wired to menuItem3. It tiles the MDI children horizontally, as ArrangeCascade does for
    ''' cascading.
    ''' </summary>
    Private Sub ArrangeTileHorizontal(ByVal sender As Object, ByVal e As EventArgs)
        ArrangeMdiChildren(MdiLayout.TileHorizontal)
    End Sub

    ''' <summary>
    ''' Minimises every MDI child except the overview form, repainting the main window after each
    ''' child so the changes show one at a time.
    ''' </summary>
    Private Sub MinimizeOtherChildren(ByVal sender As Object, ByVal e As EventArgs)
        Dim child As Form
        For Each child In MdiChildren
            If Not child.Equals(My.Forms.OverviewForm) Then
                child.WindowState = FormWindowState.Minimized
            End If
            Refresh()
        Next
        ' If the overview is the active child it is sent behind the others. Otherwise, if it is
        ' shown and not being disposed, its RestoreTimer is started; what that timer does is up to
        ' the overview form.
        If Object.Equals(ActiveMdiChild, My.Forms.OverviewForm) Then
            My.Forms.OverviewForm.SendToBack()
        ElseIf My.Forms.OverviewForm.Visible And Not My.Forms.OverviewForm.Disposing Then
            My.Forms.OverviewForm.RestoreTimer.Start()
        End If
    End Sub

    ''' <summary>
    ''' Sets every MDI child, the overview included, back to Normal and repaints after each one.
    ''' </summary>
    Private Sub RestoreAllChildren(ByVal sender As Object, ByVal e As EventArgs)
        Dim child As Form
        For Each child In MdiChildren
            child.WindowState = FormWindowState.Normal
            Refresh()
        Next
    End Sub

    ''' <summary>
    ''' Closes every child but the overview. A fractal window in batch mode or close-locked is left
    ''' open and only noted. Any other window is closed only when it is visible.
    ''' </summary>
    Private Sub CloseOtherChildren(ByVal sender As Object, ByVal e As EventArgs)
        Dim locked As Boolean = False
        ' Declared As Object, so Close and the casts below are resolved late, at run time.
        Dim child As Object
        For Each child In MdiChildren
            ' The test compares type names, taking the name from the default FractalForm instance.
            If child.GetType.Name = My.Forms.FractalForm.GetType.Name Then
                If DirectCast(child, FractalForm).BatchMode Or _
                    DirectCast(child, FractalForm).CloseLocked Then
                    locked = True
                Else
                    child.Close()
                End If
            ElseIf Not child.Equals(My.Forms.OverviewForm) Then
                If child.Visible Then
                    child.Close()
                End If
            End If
        Next
        ' One message is shown after the loop, however many fractal windows were left open.
        If locked Then
            MsgBox(LocalizationSettings.Resources.GetString("PorcentajeConversionDesactivado", LocalizationSettings._primaryCulture), _
                MsgBoxStyle.Information, LocalizationSettings.Resources.GetString("CerrandoCapitulos", LocalizationSettings._primaryCulture))
        End If
    End Sub

    ''' <summary>
    ''' Wired to menuItem373. The ratio is the screen's width over its height; for example 1920 ×
    ''' 1080 gives 1.778, so an 800-pixel-wide canvas becomes 450 pixels high.
    ''' </summary>
    Private Sub FitToScreenAspect(ByVal sender As Object, ByVal e As EventArgs)
        ApplyAspectRatio(CDbl(My.Computer.Screen.Bounds.Width) / My.Computer.Screen.Bounds.Height)
    End Sub

    Private Sub SetAspectSquare(ByVal sender As Object, ByVal e As EventArgs)
        ApplyAspectRatio(1)
    End Sub

    ''' <summary>
    ''' 4/3 written out as a Double. SetAspect16By9 below passes 16/9 the same way.
    ''' </summary>
    Private Sub SetAspect4By3(ByVal sender As Object, ByVal e As EventArgs)
        ApplyAspectRatio(1.3333333333333333)
    End Sub

    Private Sub SetAspect3By2(ByVal sender As Object, ByVal e As EventArgs)
        ApplyAspectRatio(1.5)
    End Sub

    Private Sub SetAspect16By9(ByVal sender As Object, ByVal e As EventArgs)
        ApplyAspectRatio(1.7777777777777777)
    End Sub

    Private Sub SetAspect239(ByVal sender As Object, ByVal e As EventArgs)
        ApplyAspectRatio(2.39)
    End Sub

    ''' <summary>
    ''' Keeps the active canvas's width and derives the height as width / ratio. For example, a
    ''' 600-pixel canvas at 3:2 gives 600 / 1.5 = 400. Nothing is done when the height already
    ''' matches. The test uses the canvas height for a child that is not maximized, and for a
    ''' maximized one the main window's client height minus the menu.
    ''' </summary>
    Private Sub ApplyAspectRatio(ByVal ratio As Double)

        'Calculamos la altura
        Dim newHeight As Integer = CInt(ActiveChild.Canvas.Width / ratio)
        Dim menuHeight As Integer = Nothing
        ' The main menu's height is added to the main window's client height in the maximized
        ' case, so that the window is sized for both the menu strip and the canvas.
        menuHeight = GetMainMenu().Height

        If (ActiveChild.WindowState <> FormWindowState.Maximized And ActiveChild.Canvas.Height <> newHeight) Or (ActiveChild.WindowState = FormWindowState.Maximized And Me.ClientSize.Height <> newHeight + menuHeight) Then

            ' A minimized child is first set to Normal, with IsDirty cleared and IsMoving set
            ' before the state change. It then falls into the ResizeClientArea branch below and is
            ' rendered.
            If ActiveChild.WindowState = FormWindowState.Minimized Then
                ActiveChild.IsDirty = False
                ActiveChild.IsMoving = True
                ActiveChild.WindowState = FormWindowState.Normal
            End If

            ' A maximized child fills the main window, so the main window's client area is resized
            ' instead of the child: width × (newHeight + menuHeight).
            If ActiveChild.WindowState = FormWindowState.Maximized Then
                Me.SetClientSizeCore(ActiveChild.Canvas.Width, newHeight + menuHeight)
            Else
                ActiveChild.ResizeClientArea(ActiveChild.Canvas.Width, newHeight)
            End If

            ' Only a Normal window is re-rendered here. A maximized one is left to its own resize
            ' handling.
            If ActiveChild.WindowState = FormWindowState.Normal Then ActiveChild.Render(True, False, True, False)

        End If

    End Sub

    ''' <summary>
    ''' Wired to menuItem443, whose label RefreshWindowMenu sets to the screen's pixel size. It
    ''' maximizes the main window first and then the active child.
    ''' </summary>
    Friend Sub MaximizeAll(ByVal sender As Object, ByVal e As EventArgs)

        If WindowState <> FormWindowState.Maximized Then WindowState = FormWindowState.Maximized
        If ActiveChild.WindowState <> FormWindowState.Maximized Then ActiveChild.WindowState = FormWindowState.Maximized

    End Sub

    ''' <summary>
    ''' Wired to menuItem503, whose label RefreshWindowMenu sets to this same 4 cm size, computed
    ''' the same way.
    ''' </summary>
    Private Sub ApplyPaperSize(ByVal sender As Object, ByVal e As EventArgs)

        With CreateGraphics()
            ' 0.3937... is inches per centimetre, so this is 4 cm at the screen's resolution (a new
            ' bitmap reports 0 under Mono); at 96 dpi that is 4 × 0.3937 × 96 ≈ 151, giving 151 × 151 pixels.
            ApplyChildSize(Nothing, Nothing, New Drawing.Size(CInt(.DpiX * 4 * 0.39370078740157477), CInt(.DpiY * 4 * 0.39370078740157477)))
        End With

    End Sub

#End Region

#Region "MenuAbrir"

    ''' <summary>
    ''' Runs as menuDropDown43 opens. The drop-down is disabled while the active child is hidden, in
    ''' batch mode or close-locked. Otherwise it is enabled for every family except bifurcation and
    ''' Buddhabrot. In this single-line If, both statements after the colon belong to the Else.
    ''' </summary>
    Private Sub UpdateFileMenuState(ByVal sender As Object, ByVal e As EventArgs)

        If Not ActiveChild.Visible Or ActiveChild.BatchMode Or ActiveChild.CloseLocked Then GetMenuDropDown43().DropDown.Enabled = False Else Dim tool As FractalKind = ActiveChild.ActiveTool : GetMenuDropDown43().DropDown.Enabled = IIf(Not FlagsHelper.IsBifurcation(tool) And Not FlagsHelper.IsBuddhabrot(tool), True, False)

    End Sub

    ''' <summary>
    ''' Runs as menuDropDown9 opens. Item 66 gets the resource label, plus the ControlForm title
    ''' with its ampersands stripped when there is a title. For example, "A &amp;&amp; B" becomes "A
    ''' &amp; B" after the first Replace and "A  B" after the second. The point-library items follow
    ''' ChildTags, Recover follows History, and Add follows ControlForm's SaveButton.
    ''' </summary>
    Private Sub UpdateTitle(ByVal sender As Object, ByVal e As EventArgs)

        GetMenuItem66().Text = LocalizationSettings.Resources.GetString("Capitulo", LocalizationSettings._primaryCulture) & _
            IIf(My.Forms.ControlForm.TitleLabel.Text <> String.Empty, _
            CStr("&&" & Replace(Replace(My.Forms.ControlForm.TitleLabel.Text, "&&", "&", 1, -1, CompareMethod.Binary), "&", String.Empty, 1, -1, CompareMethod.Binary) & "&"), String.Empty)
        ' menuItem10 (load), menuItem552 (rename) and menuItem25 (delete) list ChildTags, so they
        ' need at least one point. Rename and delete also need the save button to be enabled.
        GetMenuItem10().Enabled = IIf(ChildTags.Length > 0, True, False)
        ' OnRecoverClick reads the last History item, so it is offered only when History has
        ' items.
        GetMenuItem42().Enabled = IIf(History.Items.Length > 0, True, False)
        GetMenuItem11().Enabled = My.Forms.ControlForm.SaveButton.Enabled
        GetMenuItem552().Enabled = IIf(ChildTags.Length > 0, True, False) And My.Forms.ControlForm.SaveButton.Enabled
        GetMenuItem25().Enabled = IIf(ChildTags.Length > 0, True, False) And My.Forms.ControlForm.SaveButton.Enabled

    End Sub

    ''' <summary>
    ''' Runs as menuDropDown48 opens and sets Start (51), Stop (50) and Resume (68). A hidden child
    ''' disables all three. So does a child in batch mode, unless ConsoleForm.AllowInBatch is set.
    ''' </summary>
    Private Sub UpdateViewMenuState(ByVal sender As Object, ByVal e As EventArgs)

        If Not ActiveChild.Visible Or (ActiveChild.BatchMode And Not My.Forms.ConsoleForm.AllowInBatch) Then
            GetMenuItem68().Enabled = False
            GetMenuItem50().Enabled = False
            GetMenuItem51().Enabled = False
        ElseIf Not ActiveChild.CloseLocked Then
            GetMenuItem68().Enabled = IIf(ActiveChild.CurrentColumn <> 0, True, False)
            GetMenuItem50().Enabled = False
            GetMenuItem51().Enabled = True
        ElseIf ActiveChild.CloseLocked Then
            GetMenuItem68().Enabled = False
            GetMenuItem50().Enabled = True
            GetMenuItem51().Enabled = False
        End If

    End Sub

#End Region

#Region "MenuOpciones"

    ''' <summary>
    ''' Runs as menuItem312 opens. It copies the check state of ControlForm's auto-refresh item onto
    ''' GetUndenaryMenuItem, so the two stay in step.
    ''' </summary>
    Private Sub SyncCheckState(ByVal sender As Object, ByVal e As EventArgs)

        GetUndenaryMenuItem().CheckState = My.Forms.ControlForm.AutoRefreshMenuItem.CheckState

    End Sub

    ''' <summary>
    ''' Runs as menuDropDown13 opens. Back (36) and Forward (37) are enabled from the AtLowerLimit
    ''' and AtUpperLimit of the grip that serves the active family, which is the same family-to-grip
    ''' mapping StepHistory moves. Copy (28) is enabled only for a fractal window.
    ''' </summary>
    Private Sub UpdateZoomMenuState(ByVal sender As Object, ByVal e As EventArgs)

        If Not ActiveChild.Visible Or ActiveChild.BatchMode Or ActiveChild.CloseLocked Then
            GetMenuItem36().Enabled = False
            GetMenuItem37().Enabled = False
            GetMenuItem19().Enabled = False
            GetMenuItem18().Enabled = False
            GetMenuDropDown20().DropDown.Enabled = False
            GetMenuItem572().DropDown.Enabled = False
            GetMenuItem452().DropDown.Enabled = False
        ElseIf Not ActiveChild.CloseLocked And Not ActiveChild.BatchMode Then
            Dim tool As FractalKind = ActiveChild.ActiveTool
            ' With Select Case True, the first family test that holds picks the grip. For a kind
            ' that matches none of them, 36 and 37 keep their previous state.
            Select Case True
                Case FlagsHelper.IsMandelbrotOrJulia(tool)
                    GetMenuItem36().Enabled = Not ActiveChild.GripTop.AtLowerLimit
                    GetMenuItem37().Enabled = Not ActiveChild.GripTop.AtUpperLimit
                Case FlagsHelper.IsPhoenix(tool)
                    GetMenuItem36().Enabled = Not ActiveChild.GripBottom.AtLowerLimit
                    GetMenuItem37().Enabled = Not ActiveChild.GripBottom.AtUpperLimit
                Case FlagsHelper.IsRootFinding(tool)
                    GetMenuItem36().Enabled = Not ActiveChild.GripCenter.AtLowerLimit
                    GetMenuItem37().Enabled = Not ActiveChild.GripCenter.AtUpperLimit
                Case FlagsHelper.IsNova(tool)
                    GetMenuItem36().Enabled = Not ActiveChild.GripRight.AtLowerLimit
                    GetMenuItem37().Enabled = Not ActiveChild.GripRight.AtUpperLimit
                Case FlagsHelper.IsBurningShip(tool)
                    GetMenuItem36().Enabled = Not ActiveChild.GripLeft.AtLowerLimit
                    GetMenuItem37().Enabled = Not ActiveChild.GripLeft.AtUpperLimit
                Case FlagsHelper.IsBifurcation(tool)
                    GetMenuItem36().Enabled = Not ActiveChild.GripNorth.AtLowerLimit
                    GetMenuItem37().Enabled = Not ActiveChild.GripNorth.AtUpperLimit
                Case FlagsHelper.IsBuddhabrot(tool)
                    GetMenuItem36().Enabled = Not ActiveChild.GripSouth.AtLowerLimit
                    GetMenuItem37().Enabled = Not ActiveChild.GripSouth.AtUpperLimit
            End Select
            GetMenuItem19().Enabled = True
            GetMenuItem18().Enabled = True
            ' Palette (menuDropDown20) and the 572 and 452 drop-downs are refused to bifurcation
            ' and Buddhabrot windows. Their parent items are enabled below from visibility alone.
            GetMenuDropDown20().DropDown.Enabled = IIf(Not FlagsHelper.IsBifurcation(tool) And Not FlagsHelper.IsBuddhabrot(tool), True, False)
            GetMenuItem572().DropDown.Enabled = IIf(Not FlagsHelper.IsBifurcation(tool) And Not FlagsHelper.IsBuddhabrot(tool), True, False)
            GetMenuItem452().DropDown.Enabled = IIf(Not FlagsHelper.IsBifurcation(tool) And Not FlagsHelper.IsBuddhabrot(tool), True, False)
        End If
        GetMenuDropDown20().Enabled = ActiveChild.Visible
        GetMenuItem572().Enabled = ActiveChild.Visible
        GetMenuItem452().Enabled = ActiveChild.Visible
        ' AndAlso keeps GetType from running when no MDI child is active.
        GetMenuItem28().Enabled = IIf(Not IsNothing(ActiveMdiChild) AndAlso ActiveMdiChild.GetType.Name = My.Forms.FractalForm.GetType.Name, True, False)

    End Sub

    ''' <summary>
    ''' Runs as the palette drop-down (menuDropDown20) opens, before its items show, and hands the
    ''' work to UpdateSourceMenuItems.
    ''' </summary>
    Private Sub InvokeNewDocument(ByVal sender As Object, ByVal e As EventArgs)

        UpdateSourceMenuItems()

    End Sub

    ''' <summary>
    ''' Runs as menuItem572 opens and hands the work to UpdateViewMenuState.
    ''' </summary>
    Private Sub InvokeOpenDocument(ByVal sender As Object, ByVal e As EventArgs)

        UpdateViewMenuState()

    End Sub

    ''' <summary>
    ''' Runs as menuDropDown17 opens. Item 22's label is chosen by family. The check marks mirror
    ''' the active window: item 49 is checked when Mode is Yes, which OnAntialiasClick sets for any
    ''' grid above 1x1. Item 22 mirrors UseInteriorColor, and the two check items mirror
    ''' RefreshWhileRendering and SaveSnapshots.
    ''' </summary>
    Private Sub UpdateCaptionMenuState(ByVal sender As Object, ByVal e As EventArgs)

        If Not FlagsHelper.IsBifurcation(ActiveChild.ActiveTool) And Not FlagsHelper.IsBuddhabrot(ActiveChild.ActiveTool) Then
            GetMenuDropDown22().Text = LocalizationSettings.Resources.GetString("BorrarMarcadoresDeCapitulo", LocalizationSettings._primaryCulture) & "&&"
        Else
            GetMenuDropDown22().Text = LocalizationSettings.Resources.GetString("BorrarLineasDeDiálogo", LocalizationSettings._primaryCulture) & "&&"
        End If
        ' While batch or close-locked, neither drop-down opens. Otherwise 49 stays closed only to
        ' bifurcation and Buddhabrot windows.
        If ActiveChild.BatchMode Or ActiveChild.CloseLocked Then
            GetMenuDropDown49().DropDown.Enabled = False
            GetMenuDropDown22().DropDown.Enabled = False
        Else
            Dim tool As FractalKind = ActiveChild.ActiveTool
            GetMenuDropDown49().DropDown.Enabled = IIf(Not FlagsHelper.IsBifurcation(tool) And Not FlagsHelper.IsBuddhabrot(tool), True, False)
            GetMenuDropDown22().DropDown.Enabled = True
        End If
        GetMenuDropDown49().Enabled = ActiveChild.Visible
        GetMenuDropDown22().Enabled = ActiveChild.Visible
        GetCheckMenuItem21().Enabled = ActiveChild.Visible
        GetCheckMenuItem4().Enabled = ActiveChild.Visible
        ' The check marks also require a visible window, so a hidden window shows every item
        ' unchecked.
        GetMenuDropDown49().Checked = ActiveChild.Visible And IIf(ActiveChild.Mode = RepeatChoice.Yes, True, False)
        GetMenuDropDown22().Checked = ActiveChild.Visible And ActiveChild.UseInteriorColor
        GetCheckMenuItem21().Checked = ActiveChild.Visible And ActiveChild.RefreshWhileRendering
        GetCheckMenuItem4().Checked = ActiveChild.Visible And ActiveChild.SaveSnapshots

    End Sub

#End Region

#Region "MenuAyuda"

    ''' <summary>
    ''' Runs as menuDropDown14 opens. It calls UpdateMenuCheckStates, so each View item's check
    ''' matches its tool window.
    ''' </summary>
    Private Sub ShowOptions(ByVal sender As Object, ByVal e As EventArgs)

        UpdateMenuCheckStates()

    End Sub

    ''' <summary>
    ''' Runs as menuDropDown22 opens and hands the work to UpdateColorMenuState.
    ''' </summary>
    Private Sub ShowHelp(ByVal sender As Object, ByVal e As EventArgs)

        UpdateColorMenuState()

    End Sub

    ''' <summary>
    ''' Runs as the Window menu (menuDropDown1) opens. It relabels the aspect, screen and 4 cm items
    ''' and gates two sizing drop-downs. It sets the check marks of the window list, disables sizes
    ''' larger than the screen, enables the arrange items, and refreshes the names and images of
    ''' listed windows.
    ''' </summary>
    Private Sub RefreshWindowMenu(ByVal sender As Object, ByVal e As EventArgs)

        Dim dpiSize As Size

        With CreateGraphics()
            ' The same 4 cm × 4 cm at screen resolution that ApplyPaperSize applies, so that the
            ' label shows the size the item will set.
            dpiSize = New Drawing.Size(CInt(.DpiX * 4 * 0.39370078740157477), CInt(.DpiY * 4 * 0.39370078740157477))
        End With

        ' The screen ratio is formatted to 3 decimals, for example 1.778 for 1920 × 1080.
        GetMenuItem373().Text = LocalizationSettings.Resources.GetString("AnchoDePantalla", LocalizationSettings._primaryCulture) & "&&" & LocalizationSettings.FormatNumber(My.Computer.Screen.Bounds.Width / My.Computer.Screen.Bounds.Height, 3, False) & "&"
        GetMenuItem443().Text = LocalizationSettings.Resources.GetString("AnchoDePantallaPx", LocalizationSettings._primaryCulture) & "&&" & My.Computer.Screen.Bounds.Width & "PantallaPxAnchoAlto" & My.Computer.Screen.Bounds.Height & "&"
        GetMenuItem503().Text = LocalizationSettings.Resources.GetString("DPIDePantalla", LocalizationSettings._primaryCulture) & "&&" & dpiSize.Width & "PantallaPxAnchoAlto" & dpiSize.Height & "&"
        ' The 333 and 52 drop-downs are also closed when both the child and the main window are
        ' maximized.
        If ActiveChild.BatchMode Or ActiveChild.CloseLocked Then
            GetMenuItem333().DropDown.Enabled = False
            GetMenuItem52().DropDown.Enabled = False
        Else
            GetMenuItem333().DropDown.Enabled = IIf(ActiveChild.WindowState = FormWindowState.Maximized And Me.WindowState = FormWindowState.Maximized, False, True)
            GetMenuItem52().DropDown.Enabled = IIf(ActiveChild.WindowState = FormWindowState.Maximized And Me.WindowState = FormWindowState.Maximized, False, True)
        End If
        ' Items with no image are unchecked. The others are checked only if there is an
        ' active child and the overview is not the only child.
        If IsNothing(ActiveMdiChild) Or (ActiveChild.WindowState = FormWindowState.Maximized And ActiveChild.CloseLocked) Or (MdiChildren.Length = 1 And My.Forms.OverviewForm.Visible) Then
            For Each item As Object In GetMenuDropDown1().DropDownItems
                ' In this single-line form the Else binds to the inner If, so only
                ' ToolStripMenuItem entries are touched and separators are skipped.
                If item.GetType.Name = GetType(ToolStripMenuItem).Name Then If IsNothing(item.Image) OrElse item.Image.Size.Width = 0 Then item.Checked = False Else item.Checked = IIf(Not IsNothing(ActiveMdiChild) And Not (MdiChildren.Length = 1 And My.Forms.OverviewForm.Visible), True, False)
            Next
        Else
            ' A maximized, idle child: only the items without an image are checked. In every other
            ' case all items are checked.
            If ActiveChild.WindowState = FormWindowState.Maximized And Not ActiveChild.CloseLocked Then
                For Each item As Object In GetMenuDropDown1().DropDownItems
                    If item.GetType.Name = GetType(ToolStripMenuItem).Name Then item.Checked = IIf(IsNothing(item.Image), True, False)
                Next
            Else
                For Each item As Object In GetMenuDropDown1().DropDownItems
                    If item.GetType.Name = GetType(ToolStripMenuItem).Name Then item.Checked = True
                Next
            End If
        End If
        ' Each size submenu holds the items FillSizeMenu added, and their text is parsed back into
        ' a size.
        DisableOversizedItems(GetMenuItem543())
        DisableOversizedItems(GetMenuItem473())
        DisableOversizedItems(GetMenuItem482())
        DisableOversizedItems(GetMenuItem532())
        DisableOversizedItems(GetMenuItem492())
        RefreshArrangeMenuItems()
        Dim menuItem As ToolStripMenuItem
        ' Only items that carry an image are updated here; each is matched to a window by the text
        ' of the item.
        For Each item As Object In GetMenuDropDown1().DropDownItems
            If item.GetType.Name = GetType(ToolStripMenuItem).Name AndAlso Not IsNothing(item.Image) Then
                menuItem = CType(item, ToolStripMenuItem)
                ' An item whose text contains "CapituloActivo" and does not name the console
                ' stands for a fractal window. The rest of its text, as Mid takes it, is compared
                ' with each window's Author.
                If (CBool(InStr(menuItem.Text, "CapituloActivo", CompareMethod.Text)) And InStr(menuItem.Text, LocalizationSettings.Resources.GetString("Consola", LocalizationSettings._primaryCulture), CompareMethod.Text) = 0) Then

                    Dim child As FractalForm

                    For Each childForm As Form In MdiChildren

                        If childForm.GetType.Name = My.Forms.FractalForm.GetType.Name Then

                            child = DirectCast(childForm, FractalForm)

                            If Mid(menuItem.Text, InStr(menuItem.Text, "CapituloActivo", CompareMethod.Text) + 4) = child.Author Then

                                ' The text up to and including the first "&" is kept, and the
                                ' window's status parts 1 and 2 follow it, joined by "&".
                                menuItem.Text = Strings.Left(menuItem.Text, InStr(menuItem.Text, "&")) & child.StatusParts(1) & "&" & child.StatusParts(2)
                                ' The thumbnail is the window's whole canvas scaled into 24 × 24
                                ' pixels with bicubic filtering on a black ground.
                                Dim thumbnail As New Bitmap(24, 24)
                                Dim gr As Graphics = Graphics.FromImage(thumbnail)

                                gr.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                                gr.Clear(Color.Black)

                                gr.DrawImage(child.Canvas, New Rectangle(New Point(0, 0), New Size(24, 24)))

                                menuItem.Image = thumbnail

                            End If

                        End If

                    Next

                Else

                    ' InStr returns the match position, so any non-zero result counts as True. The
                    ' console item keeps its prefix up to the first "&" and takes ConsoleForm's
                    ' current title.
                    If InStr(menuItem.Text, LocalizationSettings.Resources.GetString("Consola", LocalizationSettings._primaryCulture), CompareMethod.Text) Then

                        menuItem.Text = Strings.Left(menuItem.Text, InStr(menuItem.Text, "&")) & My.Forms.ConsoleForm.Text

                    End If

                    For Each childForm As Form In MdiChildren

                        ' A non-fractal child whose Text begins with the item text after the first
                        ' "&" (InStr = 1), and that shows an icon, lends that icon as the item's
                        ' image.
                        If Not childForm.GetType.Name = My.Forms.FractalForm.GetType.Name AndAlso InStr(childForm.Text, Mid(menuItem.Text, InStr(menuItem.Text, "&", CompareMethod.Text) + 1), CompareMethod.Binary) = 1 AndAlso childForm.ShowIcon Then menuItem.Image = childForm.Icon.ToBitmap

                    Next

                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Reads each item's "width&amp;height" text back into a Size. For example, "1920&amp;1200"
    ''' gives Left(…, 4) = "1920" and Mid(…, 6) = "1200". The item is disabled when either side
    ''' exceeds the screen's working area, so on a 1040-pixel-high working area the 1200 disables
    ''' it. This method never re-enables an item.
    ''' </summary>
    Private Sub DisableOversizedItems(ByVal menuItem As ToolStripMenuItem)

        Dim itemSize As Size
        For Each item As Object In menuItem.DropDownItems
            If item.GetType.Name = GetType(ToolStripMenuItem).Name Then
                itemSize = New Size(CInt(Strings.Left(item.Text, InStr(item.Text, "&") - 1)), CInt(Mid(item.Text, InStr(item.Text, "&") + 1)))
                If itemSize.Width > My.Computer.Screen.WorkingArea.Width Or itemSize.Height > My.Computer.Screen.WorkingArea.Height Then
                    CType(item, System.Windows.Forms.ToolStripMenuItem).Enabled = False
                End If
            End If
        Next

    End Sub

#End Region

#Region "Carga y menús"

    ''' <summary>
    ''' Numbers new fractal windows that have no Author. It only ever grows during a run.
    ''' </summary>
    Private _childNumber As Integer

    ''' <summary>
    ''' Advances the splash form's progress through 10, 20, 30 and 100 as the start-up steps finish.
    ''' </summary>
    Private Sub OnMainFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim splash As SplashForm = My.Forms.SplashForm
        splash.ProgressValue = 10
        ' The MDI client the designer's IsMdiContainer created; files dropped on the window land on it.
        For Each control As Control In Controls
            If TypeOf control Is MdiClient Then _mdiClient = CType(control, MdiClient)
        Next
        ' Drag-and-drop is enabled on both the form and its MdiClient, because drops over the MDI
        ' area reach the client control rather than the form.
        AllowDrop = True
        _mdiClient.AllowDrop = True
        AddHandler DragEnter, AddressOf OnFormDragEnter
        AddHandler DragDrop, AddressOf OnFormDragDrop
        AddHandler _mdiClient.DragEnter, AddressOf OnFormDragEnter
        AddHandler _mdiClient.DragDrop, AddressOf OnFormDragDrop
        ' WireMenus attaches handlers to designer items and needs nothing from the size, palette
        ' or pattern menus filled after it.
        WireMenus()
        splash.ProgressValue = 20
        ' The five size submenus get their fixed lists. DisableOversizedItems later parses each
        ' item's text.
        FillSizeMenu(menuItem543, SquareSizes)
        FillSizeMenu(menuItem473, Sizes4x3)
        FillSizeMenu(menuItem482, Sizes3x2)
        FillSizeMenu(menuItem532, Sizes16x10)
        FillSizeMenu(menuItem492, Sizes16x9)
        FillPaletteMenu()
        FillPatternMenu()
        ' The point library of the last run, one record a line.
        If IO.File.Exists(PointLibraryFile) Then ChildTags = IO.File.ReadAllLines(PointLibraryFile).Select(Function(line) Split(line, StringDecoder.GetText(-671535671))).ToArray()
        ' RefreshPointMenus writes ChildTags back to the file, so it has to run after ChildTags is
        ' loaded. If it ran first, the library on disk would be replaced by an empty one.
        RefreshPointMenus()
        splash.ProgressValue = 30
        ' The first window is the FractalForm ActiveChild starts with.
        NewFractal(FractalKind.MANDELBROT2, ActiveChild)
        ' The points the startup line names are drawn too, found as the points editor reads them.
        Dim startupNames As String() = AppHost.Forms.StartupOptions.PointNames()
        ' A point matches only when startupNames holds its name in upper case. Each match is
        ' opened by its ChildTags index.
        For index As Integer = 0 To ChildTags.Length - 1
            If startupNames.Contains(UCase(ChildTags(index)(0))) Then ImportService.AbrirFichero(index, ImportService.ImportKind.Normal)
        Next
        ' The command line is handled last, after the first window exists.
        OpenCommandLine(_commandLine)
        splash.ProgressValue = 100
    End Sub

    ''' <summary>
    ''' A file named on the command line is taken as if it had been dropped on the window. A second
    ''' start hands its command line here too (MyApplication.OnNextInstance).
    ''' </summary>
    Friend Sub OpenCommandLine(ByVal commandLine As String)
        ' The whole trimmed line, with every double quote removed, is taken as one file name. For
        ' example, "my file.png" in quotes becomes my file.png. It is passed to OnFormDragDrop as
        ' a FileDrop with the Copy effect.
        If Trim(commandLine) <> String.Empty Then
            OnFormDragDrop(Me, New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {Trim(Replace(commandLine, Chr(34), String.Empty))}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        End If
    End Sub

    ''' <summary>
    ''' The file that keeps the point library between runs: each record as the program writes it
    ''' (ExportParameters, its image through Cipher), its fields joined as in a hibernation record.
    ''' </summary>
    Private ReadOnly PointLibraryFile As String = IO.Path.Combine(AppPaths.LibraryDataDirectory, "points" & mEngine.Constantes.TXT)

    ''' <summary>
    ''' Every drop-down refresh above is attached here, so a newly added menu needs its
    ''' DropDownOpening handler added in this method.
    ''' </summary>
    Private Sub WireMenus()
        ' Menu drop-downs refresh their items as they open.
        AddHandler menuDropDown9.DropDownOpening, AddressOf UpdateTitle
        AddHandler menuDropDown43.DropDownOpening, AddressOf UpdateFileMenuState
        AddHandler menuDropDown48.DropDownOpening, AddressOf UpdateViewMenuState
        AddHandler menuItem312.DropDownOpening, AddressOf SyncCheckState
        AddHandler menuDropDown13.DropDownOpening, AddressOf UpdateZoomMenuState
        AddHandler menuDropDown20.DropDownOpening, AddressOf InvokeNewDocument
        AddHandler menuItem572.DropDownOpening, AddressOf InvokeOpenDocument
        AddHandler menuDropDown17.DropDownOpening, AddressOf UpdateCaptionMenuState
        AddHandler menuDropDown22.DropDownOpening, AddressOf ShowHelp
        AddHandler menuDropDown14.DropDownOpening, AddressOf ShowOptions
        AddHandler menuDropDown1.DropDownOpening, AddressOf RefreshWindowMenu
        ' File menu: the New tree, one item per kind.
        Dim kinds As New Dictionary(Of ToolStripMenuItem, FractalKind) From {
            {menuItem71, FractalKind.MANDELBROT2}, {menuItem22, FractalKind.MANDELBROTI}, {menuItem33, FractalKind.JULIA2}, {menuItem322, FractalKind.JULIAI},
            {menuItem5, FractalKind.PHOENIXM}, {menuItem64, FractalKind.PHOENIXMI}, {menuItem7, FractalKind.PHOENIXJ}, {menuItem332, FractalKind.PHOENIXJI}, {menuItem513, FractalKind.PHOENIXJ}, {menuItem523, FractalKind.PHOENIXJI},
            {menuItem9, FractalKind.BURNINGSHIPM}, {menuItem102, FractalKind.BURNINGSHIPMI}, {menuItem112, FractalKind.BURNINGSHIPJ}, {menuItem342, FractalKind.BURNINGSHIPJI},
            {menuItem13, FractalKind.NEWTON}, {menuItem35, FractalKind.NEWTONI}, {menuItem14, FractalKind.HALLEY}, {menuItem362, FractalKind.HALLEYI}, {menuItem152, FractalKind.SECANTE}, {menuItem372, FractalKind.SECANTEI},
            {menuItem162, FractalKind.HOUSEHOLDER}, {menuItem38, FractalKind.HOUSEHOLDERI}, {menuItem17, FractalKind.SCHRODER}, {menuItem392, FractalKind.SCHRODERI}, {menuItem182, FractalKind.STEFFENSEN}, {menuItem40, FractalKind.STEFFENSENI},
            {menuItem20, FractalKind.NOVAMN}, {menuItem21, FractalKind.NOVAMNI}, {menuItem222, FractalKind.NOVAJN}, {menuItem412, FractalKind.NOVAJNI},
            {menuItem232, FractalKind.NOVAMH}, {menuItem242, FractalKind.NOVAMHI}, {menuItem252, FractalKind.NOVAJH}, {menuItem422, FractalKind.NOVAJHI},
            {menuItem262, FractalKind.NOVAMHO}, {menuItem272, FractalKind.NOVAMHOI}, {menuItem282, FractalKind.NOVAJHO}, {menuItem43, FractalKind.NOVAJHOI},
            {menuItem292, FractalKind.NOVAMSC}, {menuItem30, FractalKind.NOVAMSCI}, {menuItem31, FractalKind.NOVAJSC}, {menuItem442, FractalKind.NOVAJSCI},
            {menuItem573, FractalKind.BIFMANDELBROT}, {menuItem563, FractalKind.BIFLOGISTICA},
            {menuItem73, FractalKind.BIFLYAPUNOVL}, {secondaryMenuItem, FractalKind.BIFLYAPUNOVM}, {primaryMenuItem, FractalKind.BIFLYAPUNOVL}, {tertiaryMenuItem, FractalKind.BIFLYAPUNOVM},
            {menuItem612, FractalKind.BUDDHABROT}, {menuItem622, FractalKind.ANTIBUDDHABROT}}
        For Each pair As KeyValuePair(Of ToolStripMenuItem, FractalKind) In kinds
            pair.Key.Tag = pair.Value
            AddHandler pair.Key.Click, AddressOf OnNewFractalClick
        Next
        AddHandler menuItem11.Click, AddressOf Entrada
        AddHandler menuItem42.Click, AddressOf OnRecoverClick
        AddHandler menuItem6.Click, AddressOf OnExitClick
        ' Edit menu.
        AddHandler menuItem36.Click, AddressOf OnHistoryBackClick
        AddHandler menuItem37.Click, AddressOf OnHistoryForwardClick
        AddHandler menuItem28.Click, AddressOf OnCopyClick
        ' Each trap item's Tag is its position cast to ItemKind. Item i therefore selects the
        ' ItemKind whose value is i, so this array must follow the enum's order.
        Dim traps() As ToolStripMenuItem = {menuItem02, menuItem273, menuItem283, menuItem59, menuItem293, menuItem302, menuItem263, menuItem01, menuItem682, menuItem582, menuItem692}
        For i As Integer = 0 To traps.Length - 1
            traps(i).Tag = CType(i, KindTextConverter.ItemKind)
            AddHandler traps(i).Click, AddressOf OnTrapClick
        Next
        ' The eight angle items take 0, 45, …, 315 degrees. menuItem542 gets no Tag, which makes
        ' OnRotateClick ask for an angle.
        Dim angles() As ToolStripMenuItem = {menuItem462, menuItem472, menuItem48, menuItem49, menuItem502, menuItem512, menuItem522, menuItem53}
        For i As Integer = 0 To angles.Length - 1
            angles(i).Tag = i * 45
            AddHandler angles(i).Click, AddressOf OnRotateClick
        Next
        AddHandler menuItem542.Click, AddressOf OnRotateClick
        ' Options menu: antialias grid (1x1 is off), last-iteration colour, and the two check items.
        Dim grids() As ToolStripMenuItem = {menuItem212, menuItem223, menuItem233, menuItem243}
        For i As Integer = 0 To grids.Length - 1
            grids(i).Tag = CByte(2 ^ i)
            AddHandler grids(i).Click, AddressOf OnAntialiasClick
        Next
        ' colours and values are parallel arrays and must stay the same length and order.
        Dim colours() As ToolStripMenuItem = {menuItem09, menuItem122, menuItem132, menuItem142, menuItem153, menuItem163, menuItem172, menuItem183, menuItem193}
        Dim values() As Color = {Color.Black, Color.Gray, Color.White, Color.Red, Color.Lime, Color.Blue, Color.Cyan, Color.Magenta, Color.Yellow}
        For i As Integer = 0 To colours.Length - 1
            colours(i).Tag = values(i)
            AddHandler colours(i).Click, AddressOf OnInteriorColorClick
        Next
        ' menuItem07 and menuItem113 carry no Tag. OnInteriorColorClick recognises them by
        ' identity instead.
        AddHandler menuItem07.Click, AddressOf OnInteriorColorClick
        AddHandler menuItem113.Click, AddressOf OnInteriorColorClick
        AddHandler checkMenuItem21.Click, AddressOf OnRefreshWhileRenderingClick
        AddHandler checkMenuItem4.Click, AddressOf OnSaveSnapshotsClick
        ' Calculation menu: start, stop, resume.
        AddHandler menuItem51.Click, AddressOf OnStartCalculationClick
        AddHandler menuItem50.Click, AddressOf OnStopCalculationClick
        AddHandler menuItem68.Click, AddressOf OnResumeCalculationClick
        ' View menu: each item shows or hides its tool window.
        AddHandler menuItem61.Click, AddressOf OnToolWindowClick
        AddHandler menuItem343.Click, AddressOf OnToolWindowClick
        AddHandler menuItem352.Click, AddressOf OnToolWindowClick
        AddHandler menuItem15.Click, AddressOf OnToolWindowClick
        AddHandler menuItem47.Click, AddressOf OnToolWindowClick
        AddHandler menuItem26.Click, AddressOf OnToolWindowClick
        AddHandler menuItem23.Click, AddressOf OnToolWindowClick
        AddHandler menuItem16.Click, AddressOf OnToolWindowClick
        AddHandler menuItem69.Click, AddressOf OnToolWindowClick
        AddHandler nonaryMenuItem.Click, AddressOf OnToolWindowClick
        AddHandler menuItem632.Click, AddressOf OnToolWindowClick
        ' Window menu.
        AddHandler menuItem443.Click, AddressOf MaximizeAll
        AddHandler menuItem503.Click, AddressOf ApplyPaperSize
        AddHandler menuItem373.Click, AddressOf FitToScreenAspect
        AddHandler menuItem382.Click, AddressOf SetAspectSquare
        AddHandler menuItem393.Click, AddressOf SetAspect4By3
        AddHandler menuItem402.Click, AddressOf SetAspect3By2
        AddHandler menuItem413.Click, AddressOf SetAspect16By9
        AddHandler menuItem423.Click, AddressOf SetAspect239
        AddHandler menuItem2.Click, AddressOf ArrangeCascade
        AddHandler menuItem3.Click, AddressOf ArrangeTileHorizontal
        AddHandler menuItem39.Click, AddressOf MinimizeOtherChildren
        AddHandler menuItem41.Click, AddressOf RestoreAllChildren
        AddHandler menuItem27.Click, AddressOf CloseOtherChildren
        AddHandler denaryMenuItem.Click, AddressOf OnCheckItemClick
        AddHandler duodenaryMenuItem.Click, AddressOf OnCheckItemClick
        ' File menu dialogs.
        AddHandler menuItem62.Click, AddressOf OnDialogClick
        AddHandler menuItem63.Click, AddressOf OnDialogClick
        AddHandler menuItem712.Click, AddressOf OnDialogClick
        AddHandler menuItem562.Click, AddressOf OnDialogClick
        AddHandler menuItem57.Click, AddressOf AppHost.Forms.ImageLibraryForm.ImportFiles
        AddHandler menuItem32.Click, AddressOf AppHost.Forms.ImageLibraryForm.ImportExtraFiles
        ' Help menu.
        AddHandler menuItem58.Click, AddressOf OnDialogClick
    End Sub

    ''' <summary>
    ''' Sets the view, iterations and parameters a new window of the given kind starts with,
    ''' makes it a child of this window and shows it; its Load renders it.
    ''' </summary>
    Friend Function NewFractal(ByVal kind As FractalKind, Optional ByVal child As FractalForm = Nothing) As FractalForm
        If IsNothing(child) OrElse child.IsDisposed Then child = New FractalForm
        ' Under Mono a click on the window, a pick from the Window list and the close of the active
        ' window raise the window's Activated but not MdiChildActivate.
        RemoveHandler child.Activated, AddressOf OnMdiChildActivate
        AddHandler child.Activated, AddressOf OnMdiChildActivate
        With child
            .ActiveTool = kind
            ' Both statements after the colon run only when Author is empty. For example, the
            ' third window given no Author gets "3".
            If String.IsNullOrEmpty(.Author) Then _childNumber += 1 : .Author = CStr(_childNumber)
            .EscapeRadius = 2
            .Exponent = 2
            .MaxIterations = 256
            .InitialValue = Complex.Zero
            .Offset = Complex.Zero
            .Relaxation = New Complex(1, 0)
            .Momentum = Complex.Zero
            .Roots = New RootLocator.Root() {New RootLocator.Root(Complex.Zero, 0)}
            .Mode = RepeatChoice.No
            .Quality = CType(2, ColorizeMode)
            .Mode2 = KindTextConverter.ItemKind.Ninguno
            .SelectionRadius = 0.5
            .Preview = Complex.Zero
            .FallbackColor = Color.Black
            .BitmapFileName = LocalizedResources.GetString06()
            .UseInteriorColor = True
            ' The bifurcation diagrams plot their points in the interior colour, on black.
            .InteriorColor = IIf(FlagsHelper.IsBifurcation(kind), Color.White, Color.Black)
            .RefreshWhileRendering = True
            ' The bounds are ordered real min, real max, imaginary min, imaginary max. The default
            ' view is −2…2 on both axes.
            Dim bounds() As Double = {-2, 2, -2, 2}
            Select Case kind
                ' The Julia-type kinds get a fixed seed, c = −0.8 + 0.156i.
                Case FractalKind.JULIA2, FractalKind.JULIA, FractalKind.JULIAI, FractalKind.BURNINGSHIPJ, FractalKind.BURNINGSHIPJI
                    .Offset = New Complex(-0.8, 0.156)
                Case FractalKind.PHOENIXM, FractalKind.PHOENIXMI, FractalKind.PHOENIXJ, FractalKind.PHOENIXJI
                    .Momentum = New Complex(-0.5, 0)
                    ' Within the Phoenix case, the non-Mandelbrot (Julia) kinds also get an offset
                    ' of 0.5667.
                    If FlagsHelper.IsPhoenix(kind) AndAlso Not FlagsHelper.IsMandelbrotType(kind) Then .Offset = New Complex(0.5667, 0)
                Case FractalKind.BIFMANDELBROT, FractalKind.BIFLOGISTICA, FractalKind.BIFLYAPUNOVL, FractalKind.BIFLYAPUNOVM
                    ' The presets FractalForm2 loads for the same kinds.
                    .Exponent = IIf(kind = FractalKind.BIFMANDELBROT Or kind = FractalKind.BIFLYAPUNOVM, 2, 1)
                    Select Case kind
                        Case FractalKind.BIFMANDELBROT : .MaxIterations = 5000
                        ' The logistic diagram widens the real range to −2…4.
                        Case FractalKind.BIFLOGISTICA : bounds = New Double() {-2, 4, -2, 2} : .MaxIterations = 5000
                        ' The logistic map starts from 0.5: from 0, its fixed point, it draws only a gradient.
                        Case FractalKind.BIFLYAPUNOVL : bounds = New Double() {2, 4, 2, 4} : .MaxIterations = 40 : .InitialValue = New Complex(0.5, 0)
                        Case FractalKind.BIFLYAPUNOVM : bounds = New Double() {-1, 3, -1, 3} : .MaxIterations = 40
                    End Select
            End Select
            ' The root-finding and Nova kinds solve z^3 - 1; the Nova M kinds start from its root 1.
            If FlagsHelper.IsRootFinding(kind) Or FlagsHelper.IsNova(kind) Then .Exponent = 3
            If FlagsHelper.IsNova(kind) AndAlso FlagsHelper.IsMandelbrotType(kind) Then .InitialValue = New Complex(1, 0)
            ' UsesMask kinds get the two-step mask by default. The same default applies when
            ' _newFractalItem is Nothing, as at start-up.
            If FlagsHelper.UsesMask(kind) Then
                ' The first Lyapunov item of each kind takes the AB sequence, the second a random one.
                .Mask = New Boolean() {False, True}
                If _newFractalItem Is primaryMenuItem Or _newFractalItem Is tertiaryMenuItem Then
                    ' Randomize seeds Rnd from the system timer. Each of the 16 steps is then True
                    ' with even odds.
                    Randomize()
                    ReDim .Mask(15)
                    For i As Integer = 0 To .Mask.Length - 1
                        .Mask(i) = Rnd() >= 0.5
                    Next
                End If
            End If
            ' Both sets of bounds properties start from the same four values.
            .OffsetX = bounds(0) : .OffsetY = bounds(1) : .ImagMin = bounds(2) : .ImagMax = bounds(3)
            .MinReal = bounds(0) : .MaxReal = bounds(1) : .MinImaginary = bounds(2) : .MaxImaginary = bounds(3)
            ' MdiParent is set before Show, so the window opens inside this one.
            .MdiParent = Me
        End With
        ' ActiveChild is assigned before Show, so the window's Load already runs as the active
        ' child.
        ActiveChild = child
        child.Show()
        Return child
    End Function

    ''' <summary>
    ''' Holds the clicked New item only while OnNewFractalClick's call to NewFractal runs. It is
    ''' Nothing at every other time.
    ''' </summary>
    Private _newFractalItem As ToolStripMenuItem

    Private Sub OnNewFractalClick(ByVal sender As Object, ByVal e As EventArgs)
        _newFractalItem = CType(sender, ToolStripMenuItem)
        NewFractal(CType(_newFractalItem.Tag, FractalKind))
        _newFractalItem = Nothing
    End Sub

    ''' <summary>
    ''' The fractal window that becomes active is the one the menus and tool windows work on.
    ''' </summary>
    Private Sub OnMdiChildActivate(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MdiChildActivate
        ' A non-fractal child, such as a tool window, gets the selective layout and leaves
        ' ActiveChild on the last fractal window. When no child is active, nothing changes.
        If TypeOf ActiveMdiChild Is FractalForm Then
            ActiveChild = CType(ActiveMdiChild, FractalForm)
            ApplyLayoutMode(LoadLevel.COMPLETO)
        ElseIf Not IsNothing(ActiveMdiChild) Then
            ApplyLayoutMode(LoadLevel.SELECTIVO)
        End If
    End Sub

    ''' <summary>
    ''' Called when a closing window has written its record to History: the history window, if
    ''' shown, lists it.
    ''' </summary>
    Friend Sub RefreshState()
        ' Only a visible history window is refreshed. A hidden one is not touched.
        If AppHost.Forms.HistoryForm.Visible Then AppHost.Forms.HistoryForm.RefreshHistory()
    End Sub

    ''' <summary>
    ''' Unfinished renders are hibernated when the program closes, to be resumed from the View menu.
    ''' A render that still runs (its loop pumps the messages that close this window) is then
    ''' stopped, and the window closes once the render has returned rather than under it.
    ''' </summary>
    Private Sub OnMainFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Hibernation runs only when no earlier handler has cancelled the close.
        If Not e.Cancel Then My.Forms.FRMHibernacion.SubRecuperarHibernaciones()
        ' Each running render is asked to stop, and the close is cancelled for now. Starting the
        ' timer again while it runs changes nothing.
        For Each child As FractalForm In RenderingChildren()
            child.CancelRequested = True
            e.Cancel = True
            _closeTimer.Start()
        Next
    End Sub

    ''' <summary>
    ''' Polls every 100 ms for running renders to finish.
    ''' </summary>
    Private WithEvents _closeTimer As New Timer With {.Interval = 100}

    Private Function RenderingChildren() As FractalForm()
        ' CloseLocked without BatchMode is taken as a render that is still running.
        Return MdiChildren.OfType(Of FractalForm)().Where(Function(child) child.CloseLocked And Not child.BatchMode).ToArray()
    End Function

    Private Sub OnCloseTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles _closeTimer.Tick
        ' Once no render runs, the timer stops and Close is called again. That re-enters
        ' OnMainFormClosing, which calls the hibernation step a second time and, with no renders
        ' left, lets the close go ahead.
        If RenderingChildren().Length = 0 Then _closeTimer.Stop() : Close()
    End Sub

    Private Sub OnExitClick(ByVal sender As Object, ByVal e As EventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' Steps the active family's history back or forward and applies that record.
    ''' </summary>
    Private Sub StepHistory(ByVal steps As Integer)
        ' Picks the grip that serves the active family, using the same mapping UpdateZoomMenuState
        ' checks.
        Dim grip As FractalRenderer = Nothing
        Dim tool As FractalKind = ActiveChild.ActiveTool
        Select Case True
            Case FlagsHelper.IsMandelbrotOrJulia(tool) : grip = ActiveChild.GripTop
            Case FlagsHelper.IsPhoenix(tool) : grip = ActiveChild.GripBottom
            Case FlagsHelper.IsRootFinding(tool) : grip = ActiveChild.GripCenter
            Case FlagsHelper.IsNova(tool) : grip = ActiveChild.GripRight
            Case FlagsHelper.IsBurningShip(tool) : grip = ActiveChild.GripLeft
            Case FlagsHelper.IsBifurcation(tool) : grip = ActiveChild.GripNorth
            Case FlagsHelper.IsBuddhabrot(tool) : grip = ActiveChild.GripSouth
        End Select
        ' The history index moves by steps and the record at the new index is opened. The menu
        ' disables Back and Forward at the grip's limits, which keeps this index in range when
        ' called from there.
        grip.CurrentIndex += steps
        AppHost.Forms.ImportService.AbrirFichero(grip.CurrentIndex, ImportService.ImportKind.TODAS)
    End Sub

    Private Sub OnHistoryBackClick(ByVal sender As Object, ByVal e As EventArgs)
        StepHistory(-1)
    End Sub

    Private Sub OnHistoryForwardClick(ByVal sender As Object, ByVal e As EventArgs)
        StepHistory(1)
    End Sub

    Private Sub OnCopyClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Copies the active canvas bitmap to the clipboard as an image.
        Clipboard.SetImage(ActiveChild.Canvas)
    End Sub

    Private Sub OnPaletteClick(ByVal sender As Object, ByVal e As EventArgs)
        ' The palette category comes from the item's Tag, set by FillPaletteMenu, and is applied
        ' with the Primary option.
        ActiveChild.ApplyPalette(CType(CType(sender, ToolStripMenuItem).Tag, ColorPalettes.Category), ColorPalettes.Option.Primary)
        ActiveChild.Render(False, True, True, False)
    End Sub

    Private Sub OnTrapClick(ByVal sender As Object, ByVal e As EventArgs)
        ActiveChild.Mode2 = CType(CType(sender, ToolStripMenuItem).Tag, KindTextConverter.ItemKind)
        ActiveChild.Render(False, True, True, False)
    End Sub

    Private Sub OnPatternClick(ByVal sender As Object, ByVal e As EventArgs)
        ' The item's Tag is a file name, or the built-in entry whose Tag equals NewFractal's
        ' default BitmapFileName.
        ActiveChild.Mode2 = KindTextConverter.ItemKind.IDXP_P_Customized
        ActiveChild.BitmapFileName = CStr(CType(sender, ToolStripMenuItem).Tag)
        ActiveChild.Render(False, True, True, False)
    End Sub

    ''' <summary>
    ''' Turns the view to the item's angle (or one asked for) about its centre.
    ''' </summary>
    Private Sub OnRotateClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim degrees As Double
        ' An item without a Tag asks for the angle, defaulting to 0. A cancelled box returns an
        ' empty string, which fails IsNumeric and ends the click.
        If IsNothing(CType(sender, ToolStripMenuItem).Tag) Then
            Dim answer As String = InputBox(CType(sender, ToolStripMenuItem).Text, Text, "0")
            If Not IsNumeric(answer) Then Exit Sub
            degrees = CDbl(answer)
        Else
            degrees = CInt(CType(sender, ToolStripMenuItem).Tag)
        End If
        With ActiveChild
            ' The pivot is the view's centre, passed through RootLocator.Transform with the
            ' current Roots. For example, a real range of −2…2 gives 2 − 4 / 2 = 0.
            Dim pivot As Complex = RootLocator.Transform(.Roots, New Complex(.MaxReal - (.MaxReal - .MinReal) / 2, .MaxImaginary - (.MaxImaginary - .MinImaginary) / 2))
            ' The Roots are reset before rotating, so the angle is applied afresh rather than
            ' added to the last one. 90° becomes −π/2 ≈ −1.5708 radians.
            .Roots = New RootLocator.Root() {New RootLocator.Root(Complex.Zero, 0)}
            RootLocator.RotateRoots(.Roots, pivot, -(degrees * (Math.PI / 180)))
            .Render(False, True, True, False)
        End With
    End Sub

    Private Sub OnAntialiasClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim side As Byte = CByte(CType(sender, ToolStripMenuItem).Tag)
        ' A grid of 1 turns antialiasing off and leaves Quality as it was. A grid of 2, 4 or 8
        ' sets Mode to Yes and Quality to that side, for example 4.
        ActiveChild.Mode = IIf(side > 1, RepeatChoice.Yes, RepeatChoice.No)
        If side > 1 Then ActiveChild.Quality = CType(side, ColorizeMode)
        ActiveChild.Render(False, True, True, False)
    End Sub

    Private Sub OnInteriorColorClick(ByVal sender As Object, ByVal e As EventArgs)
        ' menuItem07 turns the interior colour off. menuItem113 opens a colour dialog, and
        ' cancelling it leaves the colour and the render as they were. Every other item takes the
        ' colour in its Tag.
        If sender Is menuItem07 Then
            ActiveChild.UseInteriorColor = False
        ElseIf sender Is menuItem113 Then
            Using dialog As New ColorDialog With {.Color = ActiveChild.InteriorColor}
                If dialog.ShowDialog() <> DialogResult.OK Then Exit Sub
                ActiveChild.InteriorColor = dialog.Color
            End Using
            ActiveChild.UseInteriorColor = True
        Else
            ActiveChild.InteriorColor = CType(CType(sender, ToolStripMenuItem).Tag, Color)
            ActiveChild.UseInteriorColor = True
        End If
        ActiveChild.Render(False, True, True, False)
    End Sub

    Private Sub OnRefreshWhileRenderingClick(ByVal sender As Object, ByVal e As EventArgs)
        ' The setting follows the item's check state at the time of the click.
        ActiveChild.RefreshWhileRendering = checkMenuItem21.Checked
    End Sub

    Private Sub OnSaveSnapshotsClick(ByVal sender As Object, ByVal e As EventArgs)
        ActiveChild.SaveSnapshots = checkMenuItem4.Checked
    End Sub

    Private Sub OnStartCalculationClick(ByVal sender As Object, ByVal e As EventArgs)
        ' CancelRequested is cleared first; if it were left set by an earlier Stop, the new render
        ' would stop at once.
        ActiveChild.CancelRequested = False
        ActiveChild.Render(False, True, True, False)
    End Sub

    Private Sub OnStopCalculationClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Only raises the flag. The running render is expected to notice it and return.
        ActiveChild.CancelRequested = True
    End Sub

    Private Sub OnResumeCalculationClick(ByVal sender As Object, ByVal e As EventArgs)
        ActiveChild.CancelRequested = False
        ' Resume differs from Start only in passing True as the last argument to Render.
        ActiveChild.Render(False, True, True, True)
    End Sub

    ''' <summary>
    ''' The tool window each View item shows; its FormClosing hides it again and unchecks the item.
    ''' </summary>
    Private Function GetToolWindow(ByVal item As ToolStripMenuItem) As Form
        ' Maps View items to their tool windows. Any item not listed, including menuItem632 and
        ' nonaryMenuItem, maps to FRMTamaño.
        Select Case True
            Case item Is menuItem343 : Return My.Forms.DLGVisorJulia
            Case item Is menuItem352 : Return My.Forms.DLGVisorFormulas
            Case item Is menuItem15 : Return My.Forms.SettingsForm
            Case item Is menuItem47 : Return My.Forms.GridSettingsForm
            Case item Is menuItem26 : Return My.Forms.FractalForm2
            Case item Is menuItem23 : Return My.Forms.Propiedades
            Case item Is menuItem16 : Return My.Forms.ImageViewerForm
            Case item Is menuItem69 : Return My.Forms.FRMHibernacion
            Case item Is menuItem61 : Return AppHost.Forms.ImageLibraryForm
            Case Else : Return My.Forms.FRMTamaño
        End Select
    End Function

    Private Sub OnToolWindowClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim window As Form = GetToolWindow(item)
        If window.Visible Then
            window.Hide()
        Else
            ' Every time the window is shown it is made a child of this window again before Show.
            window.MdiParent = Me
            window.Show()
            window.BringToFront()
        End If
        ' The check mark reflects the window's actual visibility after the toggle. menuItem632
        ' also updates nonaryMenuItem, since both open the same window.
        item.Checked = window.Visible
        If item Is menuItem632 Then nonaryMenuItem.Checked = window.Visible
    End Sub

    ''' <summary>
    ''' Each View item is checked while its tool window is shown.
    ''' </summary>
    Private Sub UpdateMenuCheckStates()
        ' Covers every View item except menuItem632. nonaryMenuItem stands in for the shared
        ' window.
        For Each item As ToolStripMenuItem In New ToolStripMenuItem() {menuItem61, menuItem343, menuItem352, menuItem15, menuItem47, menuItem26, menuItem23, menuItem16, menuItem69, nonaryMenuItem}
            item.Checked = GetToolWindow(item).Visible
        Next
    End Sub

    ''' <summary>
    ''' The arranging items of the Window menu act only when there are windows to arrange.
    ''' </summary>
    Private Sub RefreshArrangeMenuItems()
        For Each item As ToolStripMenuItem In New ToolStripMenuItem() {menuItem2, menuItem3, menuItem39, menuItem41, menuItem27}
            ' All five arranging items are enabled as soon as any MDI child exists, the overview
            ' included.
            item.Enabled = MdiChildren.Length > 0
        Next
    End Sub

    Private Sub ArrangeCascade(ByVal sender As Object, ByVal e As EventArgs)
        ArrangeMdiChildren(MdiLayout.Cascade)
    End Sub

    Private Sub OnCheckItemClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Flips the item's check mark and does nothing more.
        CType(sender, ToolStripMenuItem).Checked = Not CType(sender, ToolStripMenuItem).Checked
    End Sub

    ''' <summary>
    ''' The dialogs of the File and Help menus: export and import of parameters, import from
    ''' another installation, the startup line and About.
    ''' </summary>
    Private Sub OnDialogClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Each dialog is modal. RefreshPointMenus runs after any of them closes, so a change a
        ' dialog made to ChildTags is saved and listed.
        Select Case True
            Case sender Is menuItem62 : My.Forms.ParametersExportForm.ShowDialog(Me)
            Case sender Is menuItem63 : My.Forms.ImportForm.ShowDialog(Me)
            Case sender Is menuItem712 : My.Forms.DLGImportarArchivos.ShowDialog(Me)
            Case sender Is menuItem562 : My.Forms.PointsEditorForm.ShowDialog(Me)
            Case sender Is menuItem58 : My.Forms.AboutForm.ShowDialog(Me)
        End Select
        RefreshPointMenus()
    End Sub

    ''' <summary>
    ''' Sizes the active window's client area, as the size items and FRMTamaño ask.
    ''' </summary>
    Friend Sub ApplyChildSize(ByVal sender As Object, ByVal e As EventArgs, ByVal size As Size)
        ' A maximized or minimized child is set to Normal first. Unlike ApplyAspectRatio, this
        ' method never resizes the main window instead.
        If ActiveChild.WindowState <> FormWindowState.Normal Then ActiveChild.WindowState = FormWindowState.Normal
        ActiveChild.ResizeClientArea(size.Width, size.Height)
        ActiveChild.Render(True, False, True, False)
    End Sub

    ''' <summary>
    ''' Passes straight through to ApplyChildSize with the same arguments.
    ''' </summary>
    Friend Sub main_ResizeNEW(ByVal sender As Object, ByVal e As EventArgs, ByVal size As Size)
        ApplyChildSize(sender, e, size)
    End Sub

    Private Sub OnSizeItemClick(ByVal sender As Object, ByVal e As EventArgs)
        ' The item's Tag is the Size that FillSizeMenu stored.
        ApplyChildSize(sender, e, CType(CType(sender, ToolStripMenuItem).Tag, Size))
    End Sub

    ''' <summary>
    ''' One item per size, in the "width&amp;height" text DisableOversizedItems reads back.
    ''' </summary>
    Private Sub FillSizeMenu(ByVal menu As ToolStripMenuItem, ByVal sizes() As Size)
        For Each size As Size In sizes
            ' The text keeps the "width&height" form that DisableOversizedItems parses; the Tag
            ' keeps the Size itself.
            menu.DropDownItems.Add(New ToolStripMenuItem(size.Width & "&" & size.Height, Nothing, AddressOf OnSizeItemClick) With {.Tag = size})
        Next
    End Sub

    Private Sub FillPaletteMenu()
        ' names and categories are parallel arrays. Item i takes name i and category i.
        Dim names() As String = {LocalizedResources.GetString06(), LocalizedResources.GetString05(), LocalizedResources.GetString04(), LocalizedResources.GetString03(), LocalizedResources.GetString02()}
        Dim categories() As ColorPalettes.Category = {ColorPalettes.Category.ByFractal, ColorPalettes.Category.Full, ColorPalettes.Category.Ember, ColorPalettes.Category.Random, ColorPalettes.Category.Grayscale}
        For i As Integer = 0 To names.Length - 1
            menuDropDown20.DropDownItems.Add(New ToolStripMenuItem(names(i), Nothing, AddressOf OnPaletteClick) With {.Tag = categories(i)})
        Next
    End Sub

    ''' <summary>
    ''' The sample bitmaps an orbit trap can take: the built-in one and the files of the examples
    ''' folder. Filled again when sample images are imported.
    ''' </summary>
    Friend Sub FillPatternMenu()
        ' Cleared first, so each refill after an import does not duplicate the items.
        menuItem03.DropDownItems.Clear()
        menuItem03.DropDownItems.Add(New ToolStripMenuItem(LocalizedResources.GetString06(), Nothing, AddressOf OnPatternClick) With {.Tag = LocalizedResources.GetString06()})
        If IO.Directory.Exists(AppPaths.ExampleDirectory) Then
            For Each file As String In IO.Directory.GetFiles(AppPaths.ExampleDirectory)
                ' The Tag holds only the file name, not the folder path, and becomes the window's
                ' BitmapFileName.
                menuItem03.DropDownItems.Add(New ToolStripMenuItem(IO.Path.GetFileName(file), Nothing, AddressOf OnPatternClick) With {.Tag = IO.Path.GetFileName(file)})
            Next
        End If
    End Sub

    ''' <summary>
    ''' The load and delete submenus list the point library, one item per ChildTags entry under
    ''' its name. Every change of the library comes here, and the library is kept on disk.
    ''' </summary>
    Friend Sub RefreshPointMenus()
        ' CreateDirectory does nothing when the folder already exists, so the write below always
        ' has a folder to go to.
        IO.Directory.CreateDirectory(AppPaths.LibraryDataDirectory)
        ' Each record's fields are joined with the separator that Load splits on, one record per
        ' line.
        IO.File.WriteAllLines(PointLibraryFile, ChildTags.Select(Function(point) Join(point, StringDecoder.GetText(-671535671))))
        menuItem10.DropDownItems.Clear()
        menuItem552.DropDownItems.Clear()
        menuItem25.DropDownItems.Clear()
        ' The three submenus are rebuilt in ChildTags order, so an item's position in each equals
        ' its record's index.
        For Each point As String() In ChildTags
            menuItem10.DropDownItems.Add(point(0), Nothing, AddressOf OnPageMenuItemClick)
            menuItem552.DropDownItems.Add(point(0), Nothing, AddressOf OnRenamePointClick)
            menuItem25.DropDownItems.Add(point(0), Nothing, AddressOf ConfirmAndRemovePage)
        Next
    End Sub

    Private Sub OnRenamePointClick(ByVal sender As Object, ByVal e As EventArgs)
        ' The clicked item's position in the rename submenu is its ChildTags index.
        Dim index As Integer = menuItem552.DropDown.Items.IndexOf(sender)
        Dim name As String = InputBox(menuItem552.Text, Text, ChildTags(index)(0))
        ' An empty answer, which is also what a cancelled InputBox returns, leaves the name
        ' unchanged.
        If name = String.Empty Then Exit Sub
        ChildTags(index)(0) = name
        RefreshPointMenus()
    End Sub

    ''' <summary>
    ''' Opens again the last fractal window closed, from the record it left in History.
    ''' </summary>
    Private Sub OnRecoverClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Opens the last History record. UpdateTitle disables this item while History is empty.
        ImportService.AbrirRegistro(History.Items(History.Items.Length - 1), Nothing)
    End Sub

    ''' <summary>
    ''' Adds the active fractal to the point library under a name asked for.
    ''' </summary>
    Friend Sub Entrada(ByVal sender As Object, ByVal e As EventArgs)
        ' The window's title is offered as the default name, and an empty answer adds nothing.
        Dim name As String = InputBox(menuItem11.Text, Text, ActiveChild.Text)
        If name = String.Empty Then Exit Sub
        ' After AddPoint, RefreshPointMenus saves the library and lists the new point.
        AppHost.Forms.ImportService.AddPoint(name, True, Nothing)
        RefreshPointMenus()
    End Sub

    ''' <summary>
    ''' True when the file opens as an image, as the files of the image library must.
    ''' </summary>
    Friend Function CheckFile(ByVal fileName As String) As Boolean
        Try
            ' The Using block disposes the image at once, so the file is not held open. Any
            ' exception while loading returns False.
            Using image As Image = Image.FromFile(fileName)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

End Class
