' Keeps the main window's menus and tool windows in step with the active document, and handles a
' few menu and drag-and-drop actions. The menu-state routines first clear the check marks in a
' submenu, then check the one entry that matches a property of ActiveChild. ApplyLayoutMode pushes
' a load level to the tool windows through their LoadData or refresh methods, and picks the grid
' state from ActiveChild.CloseLocked and from IsActiveDocumentUnchanged. The page, filter and
' drag-drop handlers turn a clicked menu item or a set of dropped files into calls on
' ImageLibraryForm or ImportForm. ArrangeMdiChildren wraps LayoutMdi so that document windows are
' laid out with fixed borders and get them back afterwards.
Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Funciones"
#Region "Restaurar menu ventana y marcar opcion"
    ''' <summary>
    ''' Reflects ActiveChild.InteriorColor in the colour submenu, but only while its parent item
    ''' menuDropDown22 is checked; otherwise every entry is left unchecked.
    ''' </summary>
    Private Sub UpdateColorMenuState()
        For Each TSMI As Object In menuDropDown22.DropDownItems
            ' Items are late-bound Objects and are matched on their type name, so separators and
            ' other non-menu items are skipped and never have Checked set.
            If TSMI.GetType().Name = GetType(ToolStripMenuItem).Name Then TSMI.Checked = False
        Next
        If menuDropDown22.Checked Then
            ' Colours are compared by ARGB value and not by name, so Color.FromArgb(255, 0, 0)
            ' still selects the Red entry. Any colour that is not listed, such as a custom shade,
            ' checks menuItem113.
            Select Case ActiveChild.InteriorColor.ToArgb
                Case Color.Black.ToArgb : menuItem09.Checked = True
                Case Color.Gray.ToArgb : menuItem122.Checked = True
                Case Color.White.ToArgb : menuItem132.Checked = True
                Case Color.Red.ToArgb : menuItem142.Checked = True
                Case Color.Lime.ToArgb : menuItem153.Checked = True
                Case Color.Blue.ToArgb : menuItem163.Checked = True
                Case Color.Cyan.ToArgb : menuItem172.Checked = True
                Case Color.Magenta.ToArgb : menuItem183.Checked = True
                Case Color.Yellow.ToArgb : menuItem193.Checked = True
                Case Else : menuItem113.Checked = True
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Checks the submenu entry whose text matches the active palette's name, ignoring case, and
    ''' unchecks all the others in the same pass.
    ''' </summary>
    Friend Sub UpdateSourceMenuItems()
        For Each TSMI As Object In menuDropDown20.DropDownItems
            If TSMI.GetType().Name = GetType(ToolStripMenuItem).Name Then TSMI.Checked = IIf(UCase(TSMI.Text) = UCase(ActiveChild.Palette.GetName()), True, False)
        Next
    End Sub
    ''' <summary>
    ''' Clears both the main view submenu and the nested menuItem03 list, then checks the entry for
    ''' ActiveChild.Mode2. Ninguno falls through, so nothing stays checked.
    ''' </summary>
    Friend Sub UpdateViewMenuState()
        For Each TSMI As Object In menuItem572.DropDownItems
            If TSMI.GetType().Name = GetType(ToolStripMenuItem).Name Then TSMI.Checked = False
        Next
        For Each TSMI As Object In menuItem03.DropDownItems
            If TSMI.GetType().Name = GetType(ToolStripMenuItem).Name Then TSMI.Checked = False
        Next
        Select Case ActiveChild.Mode2
            Case KindTextConverter.ItemKind.Ninguno
            Case KindTextConverter.ItemKind.AUXR : menuItem273.Checked = True
            Case KindTextConverter.ItemKind.TOURR : menuItem283.Checked = True
            Case KindTextConverter.ItemKind.IDX : menuItem59.Checked = True
            Case KindTextConverter.ItemKind.ELR : menuItem293.Checked = True
            Case KindTextConverter.ItemKind.XBASR : menuItem302.Checked = True
            Case KindTextConverter.ItemKind.YBASR : menuItem263.Checked = True
            Case KindTextConverter.ItemKind.AUXP : menuItem01.Checked = True
            Case KindTextConverter.ItemKind.BRP : menuItem682.Checked = True
            Case KindTextConverter.ItemKind.AUXP_P : menuItem582.Checked = True
            Case KindTextConverter.ItemKind.BRP_P : menuItem692.Checked = True
            ' The customized mode checks the parent menuItem03 and then, among its children, only
            ' the one whose Tag equals ActiveChild.BitmapFileName.
            Case KindTextConverter.ItemKind.IDXP_P_Customized
                menuItem03.Checked = True
                For Each TSMI As Object In menuItem03.DropDownItems
                    ' menuItem03.Checked has just been set to True, so the result here depends
                    ' only on the Tag comparison.
                    If TSMI.GetType().Name = GetType(ToolStripMenuItem).Name Then TSMI.Checked = IIf(TSMI.Tag = ActiveChild.BitmapFileName And menuItem03.Checked, True, False)
                Next
        End Select
    End Sub
    ''' <summary>
    ''' The clicked item's position in menuItem10's dropdown is passed as the page index. IndexOf
    ''' counts every item, separators included, so the entries must stay in page order.
    ''' </summary>
    Friend Sub OnPageMenuItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        AppHost.Forms.ImageLibraryForm.ShowItems(menuItem10.DropDown.Items.IndexOf(sender), ImportService.ImportKind.Normal)
    End Sub
    ''' <summary>
    ''' Limits the library filter to one key, the clicked item's Tag. It then routes through the
    ''' exclude toggle before applying the filter.
    ''' </summary>
    Friend Sub OnFilterItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' ReDim throws away any earlier keys, so the library ends up with exactly one filter key.
        ReDim AppHost.Forms.ImageLibraryForm.FilterKeys(0)
        AppHost.Forms.ImageLibraryForm.FilterKeys(0) = CStr(sender.Tag)
        ' If exclude is on, it is simply unchecked. Otherwise the exclude click handler runs.
        ' Either way the filter handler below is called next with the original sender.
        If AppHost.Forms.ImageLibraryForm.ExcludeMenuItem.Checked Then
            AppHost.Forms.ImageLibraryForm.ExcludeMenuItem.Checked = False
        Else
            AppHost.Forms.ImageLibraryForm.OnExcludeMenuItemClick(Nothing, Nothing)
        End If
        AppHost.Forms.ImageLibraryForm.OnFilterMenuItemClick(sender, e)
    End Sub
    ''' <summary>
    ''' Asks for confirmation before removing the page named by the menu item, using an icon built
    ''' on the fly from the page's image.
    ''' </summary>
    Friend Sub ConfirmAndRemovePage(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Grafico As Graphics
        ' The icon is 54x54. The item image goes at (21, 21) with size 24x24 (27 - 6), and the
        ' question icon at (1, 1) with size 32x32 (27 - 26). The two overlap, and the question
        ' icon, drawn second, sits on top.
        Dim Icono As New Bitmap(54, 54)
        Grafico = Graphics.FromImage(Icono)
        Dim RectanguloPregunta, RectanguloItem As Rectangle
        RectanguloItem = New Rectangle(New Point(CInt(Icono.Width / 2 - 6), CInt(Icono.Height / 2 - 6)), New Size(24, 24))
        RectanguloPregunta = New Rectangle(New Point(CInt(Icono.Width / 2 - 26), CInt(Icono.Height / 2 - 26)), New Size(32, 32))
        Grafico.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
        ' The page image is looked up in ItemImages using the menu item's text as key, so that
        ' text must match the image list key.
        Grafico.DrawImage(AppHost.Forms.ImageLibraryForm.ItemImages.Images(sender.Text), RectanguloItem)
        Dim Pregunta As Bitmap = SystemIcons.Question.ToBitmap()
        Grafico.DrawImage(Pregunta, RectanguloPregunta)
        Pregunta.Dispose()
        Grafico.Dispose()
        ' The localized prompt has a placeholder replaced by the page name in upper case. The
        ' dialog is shown modally, and its result is read once it closes.
        Dim reply As DialogResult = New MessageDialog2(MessageDialog2.MessageKind.Yes_No, Replace(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671534836), LocalizationSettings._primaryCulture), StringDecoder.GetText(-671536593), UCase(sender.Text)), Icono, String.Empty, 0).DialogResult
        ' The icon is only disposed after the dialog has returned, because the dialog draws it
        ' while open.
        Icono.Dispose()
        Select Case reply
            Case System.Windows.Forms.DialogResult.Yes
                ' The page index comes from menuItem25's dropdown, which is a different list from
                ' the one OnPageMenuItemClick uses.
                AppHost.Forms.ImageLibraryForm.ShowItems(menuItem25.DropDown.Items.IndexOf(sender), True)
                ' The exclude option stays enabled only while the library list still has items
                ' after the removal.
                AppHost.Forms.ImageLibraryForm.ExcludeMenuItem.Enabled = CType(IIf(AppHost.Forms.ImageLibraryForm.ItemList.Items.Count > 0, True, False), Boolean)
            Case System.Windows.Forms.DialogResult.No
        End Select
    End Sub
#End Region
    ''' <summary>
    ''' Refreshes tool windows to match the requested load level. LIGERO touches only the overview
    ''' and preview, SELECTIVO only the active MDI child, and COMPLETO every visible window plus the
    ''' menus.
    ''' </summary>
    Friend Sub ApplyLayoutMode(ByVal level As LoadLevel)
        Select Case level
            Case LoadLevel.LIGERO
                If AppHost.Forms.OverviewForm.Visible Then AppHost.Forms.OverviewForm.LoadData(GridState.LIGERO)
                If AppHost.Forms.PreviewForm.Visible Then AppHost.Forms.PreviewForm.LoadData(GridState.LIGERO)
            Case LoadLevel.SELECTIVO
                ' Me.Equals with two arguments is the shared Object.Equals, so each test asks
                ' whether the active MDI child is that particular form.
                If Me.Equals(ActiveMdiChild, AppHost.Forms.ImageLibraryForm) Then
                    AppHost.Forms.ImageLibraryForm.RefreshItems()
                ElseIf Me.Equals(ActiveMdiChild, AppHost.Forms.BookmarksForm) Then
                    AppHost.Forms.BookmarksForm.RefreshList()
                ElseIf Me.Equals(ActiveMdiChild, AppHost.Forms.HistoryForm) Then
                    AppHost.Forms.HistoryForm.RefreshHistory()
                ElseIf ActiveChild.CloseLocked Then
                    If Me.Equals(ActiveMdiChild, AppHost.Forms.ParametersForm) Then AppHost.Forms.ParametersForm.LoadData(GridState.SELECTIVO)
                    If Me.Equals(ActiveMdiChild, AppHost.Forms.OverviewForm) Then AppHost.Forms.OverviewForm.LoadData(GridState.SELECTIVO)
                    If Me.Equals(ActiveMdiChild, AppHost.Forms.CoordinatesForm) Then AppHost.Forms.CoordinatesForm.LoadData(GridState.SELECTIVO)
                    If Me.Equals(ActiveMdiChild, AppHost.Forms.OrbitForm) Then AppHost.Forms.OrbitForm.LoadData(GridState.SELECTIVO)
                    If Me.Equals(ActiveMdiChild, AppHost.Forms.StatisticsForm) Then AppHost.Forms.StatisticsForm.LoadData(GridState.SELECTIVO)
                    If Me.Equals(ActiveMdiChild, AppHost.Forms.InfoForm) Then AppHost.Forms.InfoForm.LoadData(GridState.SELECTIVO)
                    If Me.Equals(ActiveMdiChild, AppHost.Forms.PreviewForm) Then AppHost.Forms.PreviewForm.LoadData(GridState.SELECTIVO)
                    If Me.Equals(ActiveMdiChild, AppHost.Forms.AnalysisForm) Then AppHost.Forms.AnalysisForm.LoadData(GridState.SELECTIVO)
                    If Me.Equals(ActiveMdiChild, AppHost.Forms.ZoomForm) Then AppHost.Forms.ZoomForm.LoadData(GridState.SELECTIVO)
                ElseIf Not ActiveChild.CloseLocked Then
                    If Me.Equals(ActiveMdiChild, AppHost.Forms.ParametersForm) Then AppHost.Forms.ParametersForm.LoadData(GridState.COMPLETO)
                    If Me.Equals(ActiveMdiChild, AppHost.Forms.OverviewForm) Then AppHost.Forms.OverviewForm.LoadData(GridState.COMPLETO)
                    If Me.Equals(ActiveMdiChild, AppHost.Forms.CoordinatesForm) Then AppHost.Forms.CoordinatesForm.LoadData(GridState.COMPLETO)
                    If Me.Equals(ActiveMdiChild, AppHost.Forms.OrbitForm) Then AppHost.Forms.OrbitForm.LoadData(GridState.COMPLETO)
                    If Me.Equals(ActiveMdiChild, AppHost.Forms.StatisticsForm) Then AppHost.Forms.StatisticsForm.LoadData(GridState.COMPLETO)
                    If Me.Equals(ActiveMdiChild, AppHost.Forms.InfoForm) Then AppHost.Forms.InfoForm.LoadData(GridState.COMPLETO)
                    If Me.Equals(ActiveMdiChild, AppHost.Forms.PreviewForm) Then AppHost.Forms.PreviewForm.LoadData(GridState.COMPLETO)
                    If Me.Equals(ActiveMdiChild, AppHost.Forms.AnalysisForm) Then AppHost.Forms.AnalysisForm.LoadData(GridState.COMPLETO)
                    If Me.Equals(ActiveMdiChild, AppHost.Forms.ZoomForm) Then AppHost.Forms.ZoomForm.LoadData(GridState.COMPLETO)
                End If
                ' The image viewer shows Busy while the document is locked and Ready otherwise,
                ' but only when no EditingView is attached to it.
                If Me.Equals(ActiveMdiChild, AppHost.Forms.ImageViewerForm) AndAlso IsNothing(EditingView) Then AppHost.Forms.ImageViewerForm.ApplyModeState(IIf(ActiveChild.CloseLocked, GridState.Busy, GridState.Ready))
            Case LoadLevel.COMPLETO
                ' A locked document that is not the one seen last reloads with SELECTIVO. A locked
                ' document that is unchanged uses SELECTIVO_NOCLEAR_DATA instead, which lets the
                ' grids keep what they already hold. In these branches ParametersForm reloads even
                ' when hidden.
                If ActiveChild.CloseLocked AndAlso Not IsActiveDocumentUnchanged() Then
                    AppHost.Forms.ParametersForm.LoadData(GridState.SELECTIVO)
                    If AppHost.Forms.OverviewForm.Visible Then AppHost.Forms.OverviewForm.LoadData(GridState.SELECTIVO)
                    If AppHost.Forms.CoordinatesForm.Visible Then AppHost.Forms.CoordinatesForm.LoadData(GridState.SELECTIVO)
                    If AppHost.Forms.OrbitForm.Visible Then AppHost.Forms.OrbitForm.LoadData(GridState.SELECTIVO)
                    If AppHost.Forms.StatisticsForm.Visible Then AppHost.Forms.StatisticsForm.LoadData(GridState.SELECTIVO)
                    If AppHost.Forms.InfoForm.Visible Then AppHost.Forms.InfoForm.LoadData(GridState.SELECTIVO)
                    If AppHost.Forms.PreviewForm.Visible Then AppHost.Forms.PreviewForm.LoadData(GridState.SELECTIVO)
                    If AppHost.Forms.AnalysisForm.Visible Then AppHost.Forms.AnalysisForm.LoadData(GridState.SELECTIVO)
                    If AppHost.Forms.ZoomForm.Visible Then AppHost.Forms.ZoomForm.LoadData(GridState.SELECTIVO)
                ElseIf ActiveChild.CloseLocked AndAlso IsActiveDocumentUnchanged() Then
                    ' InfoForm is not reloaded in this branch, unlike the one above.
                    AppHost.Forms.ParametersForm.LoadData(GridState.SELECTIVO_NOCLEAR_DATA)
                    If AppHost.Forms.OverviewForm.Visible Then AppHost.Forms.OverviewForm.LoadData(GridState.SELECTIVO_NOCLEAR_DATA)
                    If AppHost.Forms.CoordinatesForm.Visible Then AppHost.Forms.CoordinatesForm.LoadData(GridState.SELECTIVO_NOCLEAR_DATA)
                    If AppHost.Forms.OrbitForm.Visible Then AppHost.Forms.OrbitForm.LoadData(GridState.SELECTIVO_NOCLEAR_DATA)
                    If AppHost.Forms.StatisticsForm.Visible Then AppHost.Forms.StatisticsForm.LoadData(GridState.SELECTIVO_NOCLEAR_DATA)
                    If AppHost.Forms.PreviewForm.Visible Then AppHost.Forms.PreviewForm.LoadData(GridState.SELECTIVO_NOCLEAR_DATA)
                    If AppHost.Forms.AnalysisForm.Visible Then AppHost.Forms.AnalysisForm.LoadData(GridState.SELECTIVO_NOCLEAR_DATA)
                    If AppHost.Forms.ZoomForm.Visible Then AppHost.Forms.ZoomForm.LoadData(GridState.SELECTIVO_NOCLEAR_DATA)
                ElseIf ActiveChild.Visible Then
                    AppHost.Forms.ParametersForm.LoadData(GridState.COMPLETO)
                    AppHost.Forms.InfoForm.LoadData(GridState.COMPLETO)
                    AppHost.Forms.OrbitForm.LoadData(GridState.COMPLETO)
                    If AppHost.Forms.OverviewForm.Visible Then AppHost.Forms.OverviewForm.LoadData(GridState.COMPLETO)
                    If AppHost.Forms.CoordinatesForm.Visible Then AppHost.Forms.CoordinatesForm.LoadData(GridState.COMPLETO)
                    If AppHost.Forms.StatisticsForm.Visible Then AppHost.Forms.StatisticsForm.LoadData(GridState.COMPLETO)
                    If AppHost.Forms.PreviewForm.Visible Then AppHost.Forms.PreviewForm.LoadData(GridState.COMPLETO)
                    If AppHost.Forms.AnalysisForm.Visible Then AppHost.Forms.AnalysisForm.LoadData(GridState.COMPLETO)
                    If AppHost.Forms.ZoomForm.Visible Then AppHost.Forms.ZoomForm.LoadData(GridState.COMPLETO)
                End If
                ' The animations window follows the document while no animation is editing it.
                If AppHost.Forms.ImageViewerForm.Visible AndAlso IsNothing(EditingView) Then AppHost.Forms.ImageViewerForm.ApplyModeState(IIf(ActiveChild.CloseLocked, GridState.Busy, GridState.Ready))
                ' The list-style windows refresh with their own methods on every COMPLETO pass, as
                ' long as they are visible.
                If AppHost.Forms.ImageLibraryForm.Visible Then AppHost.Forms.ImageLibraryForm.RefreshItems()
                If AppHost.Forms.BookmarksForm.Visible Then AppHost.Forms.BookmarksForm.RefreshList()
                If AppHost.Forms.HistoryForm.Visible Then AppHost.Forms.HistoryForm.RefreshHistory()
                ' The zoom menu state is always updated. The other menus below are rebuilt only
                ' while their dropdown is open, because closed menus are refreshed when they next
                ' open.
                UpdateZoomMenuState(Nothing, Nothing)
                If menuDropDown43.DropDown.Visible Then UpdateFileMenuState(Nothing, Nothing)
                If menuDropDown9.DropDown.Visible Then UpdateTitle(Nothing, Nothing)
                If menuDropDown48.DropDown.Visible Then UpdateViewMenuState(Nothing, Nothing)
                If menuDropDown17.DropDown.Visible Then UpdateCaptionMenuState(Nothing, Nothing)
                ' An open menuDropDown1 is closed when the active document differs from the
                ' previous one, so that it does not show entries for the old document.
                If menuDropDown1.DropDown.Visible And Not IsActiveDocumentUnchanged() Then menuDropDown1.HideDropDown()
        End Select
    End Sub
    Private Sub ArrangeMdiChildren(ByVal e As MdiLayout)
        ' A maximized child is restored before the layout. Borders become fixed for the layout
        ' and sizable again afterwards.
        If ActiveChild.WindowState = FormWindowState.Maximized Then ActiveChild.WindowState = FormWindowState.Normal
        Dim VentanaHija As Form
        For Each VentanaHija In Me.MdiChildren
            ' Document windows are recognised by comparing type names with FractalForm's type
            ' name. Other MDI children keep their border style.
            If VentanaHija.GetType().Name = AppHost.Forms.FractalForm.GetType().Name Then VentanaHija.FormBorderStyle = FormBorderStyle.FixedSingle
        Next
        ' LayoutMdi applies the cascade or tile arrangement given in e to all MDI children.
        Me.LayoutMdi(e)
        For Each VentanaHija In Me.MdiChildren
            ' Each FractalForm's title is refreshed on the way; ActiveChild stays the active one.
            If VentanaHija.GetType().Name = AppHost.Forms.FractalForm.GetType().Name Then VentanaHija.FormBorderStyle = FormBorderStyle.Sizable : CType(VentanaHija, FractalForm).UpdateTitle()
        Next
    End Sub
    ''' <summary>
    ''' Returns True only when both PreviousDocument and ActiveChild are set and are the same
    ''' object. For example, it returns False while PreviousDocument is still Nothing, or right
    ''' after the user switches to another document window.
    ''' </summary>
    Friend Function IsActiveDocumentUnchanged() As Boolean
        Return CType(IIf(If(IsNothing(PreviousDocument) OrElse IsNothing(ActiveChild) OrElse Not Object.Equals(ActiveChild, PreviousDocument), False, True), True, False), Boolean)
    End Function
    Private Sub OnFormDragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' Only file drops are offered the Copy effect. For any other data the effect is left
        ' unchanged, so the drop is not accepted.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
    End Sub
    ''' <summary>
    ''' Sorts the dropped paths into three groups by case-insensitive file suffix, then hands each
    ''' group that is not empty to its importer.
    ''' </summary>
    Private Sub OnFormDragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim DroppedFiles() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            Dim VentaFiles() As String = New String() {}
            Dim DeclinadosFiles() As String = New String() {}
            Dim NovetudFiles() As String = New String() {}
            Dim Item As String
            For Each Item In DroppedFiles
                ' Select Case True takes the first case that matches, so each path lands in at
                ' most one group. Paths with no matching suffix are ignored.
                Select Case True
                    ' Each array grows by one slot per match through ReDim Preserve. For example,
                    ' if two of three dropped files match here, VentaFiles ends with length 2.
                    Case UCase(Item).EndsWith(UCase(StringDecoder.GetText(-671545314))) : ReDim Preserve VentaFiles(VentaFiles.Length) : VentaFiles(VentaFiles.Length - 1) = Item
                    Case UCase(Item).EndsWith(UCase(StringDecoder.GetText(-671537293))), UCase(Item).EndsWith(UCase(StringDecoder.GetText(-671537306))), UCase(Item).EndsWith(UCase(StringDecoder.GetText(-671533494))) : ReDim Preserve DeclinadosFiles(DeclinadosFiles.Length) : DeclinadosFiles(DeclinadosFiles.Length - 1) = Item
                    Case UCase(Item).EndsWith(UCase(StringDecoder.GetText(-671533365))), UCase(Item).EndsWith(UCase(StringDecoder.GetText(-671533514))), UCase(Item).EndsWith(UCase(StringDecoder.GetText(-671530321))) : ReDim Preserve NovetudFiles(NovetudFiles.Length) : NovetudFiles(NovetudFiles.Length - 1) = Item
                End Select
            Next
            ' Groups are dispatched in a fixed order: first ImportForm, then the library's
            ' ImportFiles, then ImportExtraFiles. A group with no files is not passed on.
            If VentaFiles.Length > 0 Then AppHost.Forms.ImportForm.OnImportRequested(VentaFiles, Nothing)
            If DeclinadosFiles.Length > 0 Then AppHost.Forms.ImageLibraryForm.ImportFiles(DeclinadosFiles, Nothing)
            If NovetudFiles.Length > 0 Then AppHost.Forms.ImageLibraryForm.ImportExtraFiles(NovetudFiles, Nothing)
        End If
    End Sub
#End Region
End Class
