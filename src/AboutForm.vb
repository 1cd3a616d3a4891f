Friend Class AboutForm

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler Load, AddressOf AboutForm_Load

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
