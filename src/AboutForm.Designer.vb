<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial NotInheritable Class AboutForm
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Friend WithEvents TLPAcercaDe As TableLayoutPanel

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TLPCampos As TableLayoutPanel
    Friend WithEvents LBLNombreAplicacion As Label
    Friend WithEvents BTNAceptar As Button
    Friend WithEvents LBLMasDatos As Label
    Friend WithEvents LBLDescripcion As Label
    Friend WithEvents RTBTerminos As RichTextBox
    Friend WithEvents PanelImagen As Panel
    Friend WithEvents LLDireccionWeb As LinkLabel
End Class
