Imports System.Drawing.Imaging

Partial Friend NotInheritable Class MainForm
    Inherits Form

#Region "Menú Ventana"

    Private Sub ArrangeTileHorizontal(ByVal sender As Object, ByVal e As EventArgs)
        ArrangeMdiChildren(MdiLayout.TileHorizontal)
    End Sub

    Private Sub MinimizeOtherChildren(ByVal sender As Object, ByVal e As EventArgs)
        Dim child As Form
        For Each child In MdiChildren
            ' The overview window stays open. Refresh repaints after each minimize.
            If Not child.Equals(My.Forms.OverviewForm) Then
                child.WindowState = FormWindowState.Minimized
            End If
            Refresh()
        Next
        ' If the overview is active it is sent behind the others. Otherwise, if it is visible, its
        ' timer is started.
        If ActiveMdiChild.Equals(My.Forms.OverviewForm) Then
            My.Forms.OverviewForm.SendToBack()
        ElseIf My.Forms.OverviewForm.Visible And Not My.Forms.OverviewForm.Disposing Then
            My.Forms.OverviewForm.RestoreTimer.Start()
        End If
    End Sub

    Private Sub RestoreAllChildren(ByVal sender As Object, ByVal e As EventArgs)
        Dim child As Form
        For Each child In MdiChildren
            child.WindowState = FormWindowState.Normal
            Refresh()
        Next
    End Sub

    Private Sub CloseOtherChildren(ByVal sender As Object, ByVal e As EventArgs)
        Dim locked As Boolean = False
        Dim child As Object
        For Each child In MdiChildren
            ' Types are compared by name, so any FractalForm instance matches, not only the
            ' default one.
            If child.GetType.Name = My.Forms.FractalForm.GetType.Name Then
                ' Children in batch mode or locked against closing stay open. One message is shown
                ' after the loop instead of one for each child.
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
        If locked Then
            MsgBox(LocalizationSettings.Resources.GetString("PorcentajeConversionDesactivado", LocalizationSettings._primaryCulture), _
                MsgBoxStyle.Information, LocalizationSettings.Resources.GetString("CerrandoCapitulos", LocalizationSettings._primaryCulture))
        End If
    End Sub

    Private Sub FitToScreenAspect(ByVal sender As Object, ByVal e As EventArgs)
        ApplyAspectRatio(CDbl(My.Computer.Screen.Bounds.Width) / My.Computer.Screen.Bounds.Height)
    End Sub

    Private Sub SetAspectSquare(ByVal sender As Object, ByVal e As EventArgs)
        ApplyAspectRatio(1)
    End Sub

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

    Private Sub ApplyAspectRatio(ByVal ratio As Double)

        'Calculamos la altura
        Dim newHeight As Integer = CInt(ActiveChild.Canvas.Width / ratio)
        Dim menuHeight As Integer = Nothing
        menuHeight = GetMainMenu().Height

        ' A maximized child fills the main window's client area below the menu, so in that state
        ' the main window's height is compared, with the menu height added. Nothing is resized or
        ' rendered when the size already matches.
        If (ActiveChild.WindowState <> FormWindowState.Maximized And ActiveChild.Canvas.Height <> newHeight) Or (ActiveChild.WindowState = FormWindowState.Maximized And Me.ClientSize.Height <> newHeight + menuHeight) Then

            ' A minimized child is restored first so its client area can be resized. The two flags
            ' are set before the state change so they are already in place when it takes effect.
            If ActiveChild.WindowState = FormWindowState.Minimized Then
                ActiveChild.IsDirty = False
                ActiveChild.IsMoving = True
                ActiveChild.WindowState = FormWindowState.Normal
            End If

            If ActiveChild.WindowState = FormWindowState.Maximized Then
                ' While maximized, the child can only change size through the main window, so the
                ' main window is sized to the canvas width and the new height plus the menu.
                Me.SetClientSizeCore(ActiveChild.Canvas.Width, newHeight + menuHeight)
            Else
                ActiveChild.ResizeClientArea(ActiveChild.Canvas.Width, newHeight)
            End If

            ' Only a child in the Normal state renders here. After the main window is resized in
            ' the maximized case, no render is started from this line.
            If ActiveChild.WindowState = FormWindowState.Normal Then ActiveChild.Render(True, False, True, False)

        End If

    End Sub

    ''' <summary>
    ''' The main window is maximized first, then the active child.
    ''' </summary>
    Friend Sub MaximizeAll(ByVal sender As Object, ByVal e As EventArgs)

        If WindowState <> FormWindowState.Maximized Then WindowState = FormWindowState.Maximized
        If ActiveChild.WindowState <> FormWindowState.Maximized Then ActiveChild.WindowState = FormWindowState.Maximized

    End Sub

    Private Sub ApplyPaperSize(ByVal sender As Object, ByVal e As EventArgs)

        With New Bitmap(1, 1, PixelFormat.Format24bppRgb)
            ' 0.3937... is inches per centimetre, so this is 4 cm at the resolution a new bitmap
            ' reports; at 96 dpi that is 4 × 0.3937 × 96 ≈ 151, giving 151 × 151 pixels.
            ApplyChildSize(Nothing, Nothing, New Drawing.Size(CInt(.HorizontalResolution * 4 * 0.39370078740157477), CInt(.VerticalResolution * 4 * 0.39370078740157477)))
        End With

    End Sub

#End Region

#Region "MenuAbrir"

    Private Sub UpdateFileMenuState(ByVal sender As Object, ByVal e As EventArgs)

        ' The dropdown is disabled for a hidden, batch or locked child, and also when the tool is
        ' North or South.
        If Not ActiveChild.Visible Or ActiveChild.BatchMode Or ActiveChild.CloseLocked Then GetMenuDropDown43().DropDown.Enabled = False Else Dim tool As FractalKind = ActiveChild.ActiveTool : GetMenuDropDown43().DropDown.Enabled = IIf(Not FlagsHelper.IsNorth(tool) And Not FlagsHelper.IsSouth(tool), True, False)

    End Sub

    Private Sub UpdateTitle(ByVal sender As Object, ByVal e As EventArgs)

        ' Every ampersand is removed from the title, e.g. "R&D" becomes "RD", so none of them act
        ' as a mnemonic in the menu text.
        GetMenuItem66().Text = LocalizationSettings.Resources.GetString("Capitulo", LocalizationSettings._primaryCulture) & _
            IIf(My.Forms.ControlForm.TitleLabel.Text <> String.Empty, _
            CStr("&&" & Replace(Replace(My.Forms.ControlForm.TitleLabel.Text, "&&", "&", 1, -1, CompareMethod.Binary), "&", String.Empty, 1, -1, CompareMethod.Binary) & "&"), String.Empty)
        GetMenuItem10().Enabled = IIf(ChildTags.Length > 0, True, False)
        GetMenuItem42().Enabled = IIf(History.Items.Length > 0, True, False)
        GetMenuItem11().Enabled = My.Forms.ControlForm.SaveButton.Enabled
        GetMenuItem552().Enabled = IIf(ChildTags.Length > 0, True, False) And My.Forms.ControlForm.SaveButton.Enabled
        GetMenuItem25().Enabled = IIf(ChildTags.Length > 0, True, False) And My.Forms.ControlForm.SaveButton.Enabled

    End Sub

    Private Sub UpdateViewMenuState(ByVal sender As Object, ByVal e As EventArgs)

        If Not ActiveChild.Visible Or (ActiveChild.BatchMode And Not My.Forms.ConsoleForm.AllowInBatch) Then
            GetMenuItem68().Enabled = False
            GetMenuItem50().Enabled = False
            GetMenuItem51().Enabled = False
        ElseIf Not ActiveChild.CloseLocked Then
            ' Item 68 is disabled while CurrentColumn is 0.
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

    Private Sub SyncCheckState(ByVal sender As Object, ByVal e As EventArgs)

        GetUndenaryMenuItem().CheckState = My.Forms.ControlForm.AutoRefreshMenuItem.CheckState

    End Sub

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
            ' Select Case True takes the first flag that matches, so this order decides which grip
            ' applies when several flags are set. If none matches, items 36 and 37 keep their
            ' earlier state.
            Select Case True
                Case FlagsHelper.IsTop(tool)
                    GetMenuItem36().Enabled = Not ActiveChild.GripTop.AtLowerLimit
                    GetMenuItem37().Enabled = Not ActiveChild.GripTop.AtUpperLimit
                Case FlagsHelper.IsBottom(tool)
                    GetMenuItem36().Enabled = Not ActiveChild.GripBottom.AtLowerLimit
                    GetMenuItem37().Enabled = Not ActiveChild.GripBottom.AtUpperLimit
                Case FlagsHelper.IsCenter(tool)
                    GetMenuItem36().Enabled = Not ActiveChild.GripCenter.AtLowerLimit
                    GetMenuItem37().Enabled = Not ActiveChild.GripCenter.AtUpperLimit
                Case FlagsHelper.IsRight(tool)
                    GetMenuItem36().Enabled = Not ActiveChild.GripRight.AtLowerLimit
                    GetMenuItem37().Enabled = Not ActiveChild.GripRight.AtUpperLimit
                Case FlagsHelper.IsLeft(tool)
                    GetMenuItem36().Enabled = Not ActiveChild.GripLeft.AtLowerLimit
                    GetMenuItem37().Enabled = Not ActiveChild.GripLeft.AtUpperLimit
                Case FlagsHelper.IsNorth(tool)
                    GetMenuItem36().Enabled = Not ActiveChild.GripNorth.AtLowerLimit
                    GetMenuItem37().Enabled = Not ActiveChild.GripNorth.AtUpperLimit
                Case FlagsHelper.IsSouth(tool)
                    GetMenuItem36().Enabled = Not ActiveChild.GripSouth.AtLowerLimit
                    GetMenuItem37().Enabled = Not ActiveChild.GripSouth.AtUpperLimit
            End Select
            GetMenuItem19().Enabled = True
            GetMenuItem18().Enabled = True
            ' North and South tools disable these three dropdowns even when the child is usable.
            GetMenuDropDown20().DropDown.Enabled = IIf(Not FlagsHelper.IsNorth(tool) And Not FlagsHelper.IsSouth(tool), True, False)
            GetMenuItem572().DropDown.Enabled = IIf(Not FlagsHelper.IsNorth(tool) And Not FlagsHelper.IsSouth(tool), True, False)
            GetMenuItem452().DropDown.Enabled = IIf(Not FlagsHelper.IsNorth(tool) And Not FlagsHelper.IsSouth(tool), True, False)
        End If
        ' The parent items follow only visibility, separately from their dropdowns, so they stay
        ' visible while their contents are disabled.
        GetMenuDropDown20().Enabled = ActiveChild.Visible
        GetMenuItem572().Enabled = ActiveChild.Visible
        GetMenuItem452().Enabled = ActiveChild.Visible
        GetMenuItem28().Enabled = IIf(Not IsNothing(ActiveMdiChild) AndAlso ActiveMdiChild.GetType.Name = My.Forms.FractalForm.GetType.Name, True, False)

    End Sub

    Private Sub InvokeNewDocument(ByVal sender As Object, ByVal e As EventArgs)

        UpdateSourceMenuItems()

    End Sub

    Private Sub InvokeOpenDocument(ByVal sender As Object, ByVal e As EventArgs)

        UpdateViewMenuState()

    End Sub

    Private Sub UpdateCaptionMenuState(ByVal sender As Object, ByVal e As EventArgs)

        If Not FlagsHelper.IsNorth(ActiveChild.ActiveTool) And Not FlagsHelper.IsSouth(ActiveChild.ActiveTool) Then
            ' The trailing "&&" displays as a literal ampersand, not a mnemonic.
            GetMenuDropDown22().Text = LocalizationSettings.Resources.GetString("BorrarMarcadoresDeCapitulo", LocalizationSettings._primaryCulture) & "&&"
        Else
            GetMenuDropDown22().Text = LocalizationSettings.Resources.GetString("BorrarLineasDeDiálogo", LocalizationSettings._primaryCulture) & "&&"
        End If
        If ActiveChild.BatchMode Or ActiveChild.CloseLocked Then
            GetMenuDropDown49().DropDown.Enabled = False
            GetMenuDropDown22().DropDown.Enabled = False
        Else
            Dim tool As FractalKind = ActiveChild.ActiveTool
            GetMenuDropDown49().DropDown.Enabled = IIf(Not FlagsHelper.IsNorth(tool) And Not FlagsHelper.IsSouth(tool), True, False)
            GetMenuDropDown22().DropDown.Enabled = True
        End If
        GetMenuDropDown49().Enabled = ActiveChild.Visible
        GetMenuDropDown22().Enabled = ActiveChild.Visible
        GetCheckMenuItem21().Enabled = ActiveChild.Visible
        GetCheckMenuItem4().Enabled = ActiveChild.Visible
        GetMenuDropDown49().Checked = ActiveChild.Visible And IIf(ActiveChild.Mode = RepeatChoice.Yes, True, False)
        GetMenuDropDown22().Checked = ActiveChild.Visible And ActiveChild.UseInteriorColor
        GetCheckMenuItem21().Checked = ActiveChild.Visible And ActiveChild.RefreshWhileRendering
        GetCheckMenuItem4().Checked = ActiveChild.Visible And ActiveChild.SaveSnapshots

    End Sub

#End Region

#Region "MenuAyuda"

    Private Sub ShowOptions(ByVal sender As Object, ByVal e As EventArgs)

        UpdateMenuCheckStates()

    End Sub

    Private Sub ShowHelp(ByVal sender As Object, ByVal e As EventArgs)

        UpdateColorMenuState()

    End Sub

    Private Sub RefreshWindowMenu(ByVal sender As Object, ByVal e As EventArgs)

        Dim dpiSize As Size

        With New Bitmap(1, 1, PixelFormat.Format24bppRgb)
            ' Same 4 cm conversion as the paper size command, so the label shows the size that
            ' command applies.
            dpiSize = New Drawing.Size(CInt(.HorizontalResolution * 4 * 0.39370078740157477), CInt(.VerticalResolution * 4 * 0.39370078740157477))
        End With

        ' The screen ratio is shown to three decimals, e.g. 1920 / 1080 gives 1.778.
        GetMenuItem373().Text = LocalizationSettings.Resources.GetString("AnchoDePantalla", LocalizationSettings._primaryCulture) & "&&" & LocalizationSettings.FormatNumber(My.Computer.Screen.Bounds.Width / My.Computer.Screen.Bounds.Height, 3, False) & "&"
        GetMenuItem443().Text = LocalizationSettings.Resources.GetString("AnchoDePantallaPx", LocalizationSettings._primaryCulture) & "&&" & My.Computer.Screen.Bounds.Width & "PantallaPxAnchoAlto" & My.Computer.Screen.Bounds.Height & "&"
        GetMenuItem503().Text = LocalizationSettings.Resources.GetString("DPIDePantalla", LocalizationSettings._primaryCulture) & "&&" & dpiSize.Width & "PantallaPxAnchoAlto" & dpiSize.Height & "&"
        If ActiveChild.BatchMode Or ActiveChild.CloseLocked Then
            GetMenuItem333().DropDown.Enabled = False
            GetMenuItem52().DropDown.Enabled = False
        Else
            ' The size dropdowns are disabled when both the child and the main window are
            ' maximized, the state MaximizeAll produces.
            GetMenuItem333().DropDown.Enabled = IIf(ActiveChild.WindowState = FormWindowState.Maximized And Me.WindowState = FormWindowState.Maximized, False, True)
            GetMenuItem52().DropDown.Enabled = IIf(ActiveChild.WindowState = FormWindowState.Maximized And Me.WindowState = FormWindowState.Maximized, False, True)
        End If
        ' Items with an empty image are unchecked. The others are checked only if there is an
        ' active child and the overview is not the only child.
        If IsNothing(ActiveMdiChild) Or (ActiveChild.WindowState = FormWindowState.Maximized And ActiveChild.CloseLocked) Or (MdiChildren.Length = 1 And My.Forms.OverviewForm.Visible) Then
            For Each item As Object In GetMenuDropDown1().DropDownItems
                If item.GetType.Name = GetType(ToolStripMenuItem).Name Then If item.Image.Size.Width = 0 Then item.Checked = False Else item.Checked = IIf(Not IsNothing(ActiveMdiChild) And Not (MdiChildren.Length = 1 And My.Forms.OverviewForm.Visible), True, False)
            Next
        Else
            If ActiveChild.WindowState = FormWindowState.Maximized And Not ActiveChild.CloseLocked Then
                For Each item As Object In GetMenuDropDown1().DropDownItems
                    If item.GetType.Name = GetType(ToolStripMenuItem).Name Then item.Checked = IIf(Not item.Image, True, False)
                Next
            Else
                For Each item As Object In GetMenuDropDown1().DropDownItems
                    If item.GetType.Name = GetType(ToolStripMenuItem).Name Then item.Checked = True
                Next
            End If
        End If
        DisableOversizedItems(GetMenuItem543())
        DisableOversizedItems(GetMenuItem473())
        DisableOversizedItems(GetMenuItem482())
        DisableOversizedItems(GetMenuItem532())
        DisableOversizedItems(GetMenuItem492())
        RefreshArrangeMenuItems()
        Dim menuItem As ToolStripMenuItem
        For Each item As Object In GetMenuDropDown1().DropDownItems
            ' Only items that have an image are relabelled here.
            If item.GetType.Name = GetType(ToolStripMenuItem).Name AndAlso item.Image Then
                menuItem = CType(item, ToolStripMenuItem)
                If (CBool(InStr(menuItem.Text, "CapituloActivo", CompareMethod.Text)) And InStr(menuItem.Text, LocalizationSettings.Resources.GetString("Consola", LocalizationSettings._primaryCulture), CompareMethod.Text) = 0) Then

                    Dim child As FractalForm

                    For Each childForm As Form In MdiChildren

                        If childForm.GetType.Name = My.Forms.FractalForm.GetType.Name Then

                            child = DirectCast(childForm, FractalForm)

                            ' The text after the marker position plus four is matched against the
                            ' child's Author.
                            If Mid(menuItem.Text, InStr(menuItem.Text, "CapituloActivo", CompareMethod.Text) + 4) = child.Author Then

                                ' The text up to the first "&" is kept, and the child's status
                                ' parts 1 and 2 are joined with "&".
                                menuItem.Text = Strings.Left(menuItem.Text, InStr(menuItem.Text, "&")) & child.StatusParts(1) & "&" & child.StatusParts(2)
                                ' A 24 × 24 thumbnail of the canvas is drawn over black and
                                ' becomes the item's image.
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

                    If InStr(menuItem.Text, LocalizationSettings.Resources.GetString("Consola", LocalizationSettings._primaryCulture), CompareMethod.Text) Then

                        menuItem.Text = Strings.Left(menuItem.Text, InStr(menuItem.Text, "&")) & My.Forms.ConsoleForm.Text

                    End If

                    For Each childForm As Form In MdiChildren

                        ' InStr equal to 1 means the child's caption starts with the item text
                        ' after the first "&". Only such non-fractal children that show an icon
                        ' provide the item's image.
                        If Not childForm.GetType.Name = My.Forms.FractalForm.GetType.Name AndAlso InStr(childForm.Text, Mid(menuItem.Text, InStr(menuItem.Text, "&", CompareMethod.Text) + 1), CompareMethod.Binary) = 1 AndAlso childForm.ShowIcon Then menuItem.Image = childForm.Icon.ToBitmap

                    Next

                End If

            End If
        Next

    End Sub

    Private Sub DisableOversizedItems(ByVal menuItem As ToolStripMenuItem)

        Dim itemSize As Size
        For Each item As Object In menuItem.DropDownItems
            If item.GetType.Name = GetType(ToolStripMenuItem).Name Then
                ' Item texts are read as "width&height", e.g. "1920&1080" becomes 1920 × 1080.
                ' CInt throws if either side is not numeric.
                itemSize = New Size(CInt(Strings.Left(item.Text, InStr(item.Text, "&") - 1)), CInt(Mid(item.Text, InStr(item.Text, "&") + 1)))
                ' Sizes larger than the working area (the screen minus the taskbar) are disabled.
                ' This loop never enables an item again.
                If itemSize.Width > My.Computer.Screen.WorkingArea.Width Or itemSize.Height > My.Computer.Screen.WorkingArea.Height Then
                    CType(item, System.Windows.Forms.ToolStripMenuItem).Enabled = False
                End If
            End If
        Next

    End Sub

#End Region

End Class
