''' <summary>
''' A non-modal message window shows a title, message, link text and a centred icon, and closes from
''' its Close button or the Escape key. Clicking the link hides it, shows the image library form
''' filling the main form if it is hidden, passes the stored action to that form, then closes.
''' </summary>
Friend NotInheritable Class MessageDialog
    ''' <summary>
    ''' Action handed to the image library form on link click; stays 0 with the parameterless
    ''' constructor.
    ''' </summary>
    Dim accionEnlace As DialogAction = 0

    Friend Sub New()

        InitializeComponent()

        accionEnlace = 0
    End Sub

    Friend Sub New(ByVal titulo As String, ByVal mensaje As String, ByVal textoEnlace As String, ByVal accion As DialogAction, ByVal icono As Icon)

        InitializeComponent()

        Me.Text = titulo
        LBLMensaje.Text = mensaje
        LNKEnlace.Text = textoEnlace
        accionEnlace = accion

        Dim grafico As Graphics
        Dim imagen As Bitmap
        imagen = New Bitmap(PBIcono.Width, PBIcono.Height)
        grafico = Graphics.FromImage(imagen)
        ' Centres the icon in a bitmap sized to the picture box; a 32-pixel icon in a 48-pixel box
        ' starts at 8.
        grafico.DrawIcon(icono, CType(((PBIcono.Width - icono.Width) / 2), Integer), CType(((PBIcono.Height - icono.Height) / 2), Integer))
        grafico.Dispose()
        PBIcono.Image = imagen

        ' Keeps the button panel 10 pixels above the client area's bottom edge.
        TLPBotones.Location = New Point(TLPBotones.Location.X, ClientSize.Height - TLPBotones.Height - 10)

        ' The constructor shows the window itself, so callers need not call Show.
        Me.Show() 'Se hace visible la ventana

    End Sub

    Private Sub BTNCerrar_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles BTNCerrar.Click

        'Se cierra la ventana al hacer clic en el botón "Cerrar"
        Me.Close()

    End Sub
    Private Sub MessageDialog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        'Si se presiona escape, se cierra la ventana
        If e.KeyCode = Keys.Escape Then Me.Close()

    End Sub

    Private Sub LNKEnlace_LinkClicked(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LNKEnlace.LinkClicked
        Me.Hide() 'Primero se oculta la ventana

        'Se hace visible la ventana del explorador
        If AppHost.Forms.ImageLibraryForm.Visible = False Then
            AppHost.Forms.ImageLibraryForm.MdiParent = AppHost.Forms.MainForm
            AppHost.Forms.ImageLibraryForm.Dock = DockStyle.Fill
            AppHost.Forms.ImageLibraryForm.Show()
            AppHost.Forms.MainForm.menuItem61.Checked = True
        End If

        ' The action is applied only after the library form is visible.
        AppHost.Forms.ImageLibraryForm.ApplyLinkAction(accionEnlace)
        Me.Close()
    End Sub

End Class
