Friend Class AboutForm

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler Load, AddressOf AboutForm_Load

    End Sub
    ''' <summary>
    ''' The texts come from the assembly's information (title, version, description, company,
    ''' copyright).
    ''' </summary>
    Private Sub AboutForm_Load(ByVal sender As Object, ByVal e As EventArgs)
        Me.Text = My.Application.Info.Title
        LBLNombreAplicacion.Text = My.Application.Info.ProductName
        LBLMasDatos.Text = My.Application.Info.Version.ToString()
        LBLDescripcion.Text = My.Application.Info.Description
        LLDireccionWeb.Text = My.Application.Info.CompanyName
        RTBTerminos.Text = My.Application.Info.Copyright
        PanelImagen.BackgroundImage = LocalizedResources.GetIcon01().ToBitmap()
    End Sub
    ''' <summary>
    ''' This runs only if KeyPreview is set or the form itself has focus.
    ''' </summary>
    Protected Sub Escape(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Close()
        End If
    End Sub
End Class
