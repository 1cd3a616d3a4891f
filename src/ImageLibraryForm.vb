Imports System.IO

''' <summary>
''' The point library: the recorded points (MainForm.ChildTags) with their thumbnails. A point
''' opens as a fractal window on double click; the File menu's point items open or remove one by
''' its index. It also takes palette files and sample images into the program's folders. Reached
''' as ImageLibraryForm, MainViewer, BookmarksForm, GalleryForm and DataForm.
''' </summary>
Friend NotInheritable Class ImageLibraryForm
    Inherits Form

    Friend WithEvents ItemList As New ListView
    Private ReadOnly _itemImages As New ImageList
    Friend WithEvents ExcludeMenuItem As New ToolStripMenuItem
    Friend OpenGalleryDialog As New OpenFileDialog
    Friend SaveGalleryDialog As New SaveFileDialog
    Friend OpenDataDialog As New OpenFileDialog

    ''' <summary>
    ''' Only the points whose kind is one of these are listed (or, with ExcludeMenuItem checked,
    ''' only the others). Empty lists every point.
    ''' </summary>
    Friend FilterKeys As String() = New String() {}

    Public Sub New()
        _itemImages.ImageSize = New Size(24, 24)
        _itemImages.ColorDepth = ColorDepth.Depth24Bit
        ItemList.Dock = DockStyle.Fill
        ItemList.View = View.Details
        ItemList.FullRowSelect = True
        ItemList.SmallImageList = _itemImages
        ItemList.Columns.Add("", 160)
        ItemList.Columns.Add("", 120)
        ItemList.Columns.Add("", 200)
        ExcludeMenuItem.CheckOnClick = True
        ItemList.ContextMenuStrip = New ContextMenuStrip
        ItemList.ContextMenuStrip.Items.Add(ExcludeMenuItem)
        OpenGalleryDialog.Multiselect = True
        OpenDataDialog.Multiselect = True
        Controls.Add(ItemList)
        ClientSize = New Size(480, 320)
    End Sub

    ''' <summary>
    ''' The thumbnails, keyed by point name; a point without one gets it from its record's image.
    ''' </summary>
    Friend ReadOnly Property ItemImages As ImageList
        Get
            For Each Punto As String() In AppHost.Forms.MainForm.ChildTags
                If Not _itemImages.Images.ContainsKey(Punto(0)) Then
                    Dim Miniatura As New Bitmap(24, 24)
                    Try
                        Using Imagen As Image = CType(Cipher.Decode(Punto(15)), Image)
                            Using Lienzo As Graphics = Graphics.FromImage(Miniatura)
                                Lienzo.DrawImage(Imagen, New Rectangle(0, 0, 24, 24))
                            End Using
                        End Using
                    Catch ex As Exception
                    End Try
                    _itemImages.Images.Add(Punto(0), Miniatura)
                End If
            Next
            Return _itemImages
        End Get
    End Property

    Friend ReadOnly Property ThumbnailImages As ImageList
        Get
            Return ItemImages
        End Get
    End Property

    Friend ReadOnly Property PointsView As ListView
        Get
            RefreshItems()
            Return ItemList
        End Get
    End Property

    Friend Function ParseFractalKind(ByVal Texto As String) As FractalKind
        Return ImportService.ParseKind(Texto)
    End Function

    ''' <summary>
    ''' Lists the points: name, kind, caption.
    ''' </summary>
    Friend Sub RefreshItems()
        Dim Imagenes As ImageList = ItemImages
        ItemList.BeginUpdate()
        ItemList.Items.Clear()
        For Each Punto As String() In AppHost.Forms.MainForm.ChildTags
            Dim Tipo As String = Split(Punto(7), StringDecoder.GetText(-671535737))(0)
            If FilterKeys.Length = 0 OrElse (Array.IndexOf(FilterKeys, Tipo) >= 0) <> ExcludeMenuItem.Checked Then
                ItemList.Items.Add(Punto(0), Punto(0), Punto(0)).SubItems.AddRange(New String() {Tipo, Punto(14)})
            End If
        Next
        ItemList.EndUpdate()
    End Sub

    Friend Sub RefreshList()
        RefreshItems()
    End Sub

    ''' <summary>
    ''' Opens point Indice as a fractal window.
    ''' </summary>
    Friend Sub ShowItems(ByVal Indice As Integer, ByVal Tipo As ImportService.ImportKind)
        ImportService.AbrirFichero(Indice, Tipo)
    End Sub

    ''' <summary>
    ''' Removes point Indice (when Borrar is set) with its thumbnail, and lists the rest.
    ''' </summary>
    Friend Sub ShowItems(ByVal Indice As Integer, ByVal Borrar As Boolean)
        If Borrar Then
            Dim Principal As MainForm = AppHost.Forms.MainForm
            _itemImages.Images.RemoveByKey(Principal.ChildTags(Indice)(0))
            Principal.ChildTags = Principal.ChildTags.Where(Function(p, i) i <> Indice).ToArray()
            Principal.RefreshPointMenus()
        End If
        RefreshItems()
    End Sub

    Friend Sub OnExcludeMenuItemClick(ByVal sender As Object, ByVal e As EventArgs) Handles ExcludeMenuItem.Click
        RefreshItems()
    End Sub

    Friend Sub OnFilterMenuItemClick(ByVal sender As Object, ByVal e As EventArgs)
        RefreshItems()
    End Sub

    Private Sub OnItemActivate(ByVal sender As Object, ByVal e As EventArgs) Handles ItemList.ItemActivate
        Dim Nombre As String = ItemList.SelectedItems(0).Name
        ShowItems(Array.FindIndex(AppHost.Forms.MainForm.ChildTags, Function(p) p(0) = Nombre), ImportService.ImportKind.Normal)
    End Sub

    ''' <summary>
    ''' Palette files (a String() sender, or those chosen in the gallery dialog) are copied into the
    ''' preset folder.
    ''' </summary>
    Friend Sub ImportFiles(ByVal sender As Object, ByVal e As EventArgs)
        CopiarArchivos(sender, OpenGalleryDialog, AppPaths.PresetDirectory)
    End Sub

    ''' <summary>
    ''' Sample images (a String() sender, or those chosen in the data dialog) are copied into the
    ''' example folder, where the trap's pattern menu lists them at once.
    ''' </summary>
    Friend Sub ImportExtraFiles(ByVal sender As Object, ByVal e As EventArgs)
        CopiarArchivos(sender, OpenDataDialog, AppPaths.ExampleDirectory)
        AppHost.Forms.MainForm.FillPatternMenu()
    End Sub

    Private Sub CopiarArchivos(ByVal sender As Object, ByVal Dialogo As OpenFileDialog, ByVal Carpeta As String)
        Dim Archivos As String() = TryCast(sender, String())
        If IsNothing(Archivos) Then
            If Dialogo.ShowDialog() <> DialogResult.OK Then Exit Sub
            Archivos = Dialogo.FileNames
        End If
        Directory.CreateDirectory(Carpeta)
        For Each Archivo As String In Archivos
            File.Copy(Archivo, Path.Combine(Carpeta, Path.GetFileName(Archivo)), True)
        Next
    End Sub

    ''' <summary>
    ''' The link notices (MessageDialog) bring this window up and pass their action here.
    ''' </summary>
    Friend Sub ApplyLinkAction(ByVal Accion As DialogAction)
        RefreshItems()
    End Sub

    Private Sub AlCerrar(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
            AppHost.Forms.MainForm.menuItem61.Checked = False
        End If
    End Sub

    Private Sub AlCambiarVisible(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Visible Then RefreshItems()
    End Sub
End Class
