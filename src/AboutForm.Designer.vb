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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TLPAcercaDe = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelImagen = New System.Windows.Forms.Panel()
        Me.TLPCampos = New System.Windows.Forms.TableLayoutPanel()
        Me.LBLNombreAplicacion = New System.Windows.Forms.Label()
        Me.LBLMasDatos = New System.Windows.Forms.Label()
        Me.LBLDescripcion = New System.Windows.Forms.Label()
        Me.LLDireccionWeb = New System.Windows.Forms.LinkLabel()
        Me.RTBTerminos = New System.Windows.Forms.RichTextBox()
        Me.BTNAceptar = New System.Windows.Forms.Button()
        Me.TLPAcercaDe.SuspendLayout()
        Me.TLPCampos.SuspendLayout()
        Me.SuspendLayout()
        '
        'TLPAcercaDe
        '
        Me.TLPAcercaDe.ColumnCount = 2
        Me.TLPAcercaDe.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 140.0!))
        Me.TLPAcercaDe.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLPAcercaDe.Controls.Add(Me.PanelImagen, 0, 0)
        Me.TLPAcercaDe.Controls.Add(Me.TLPCampos, 1, 0)
        Me.TLPAcercaDe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TLPAcercaDe.Padding = New System.Windows.Forms.Padding(9)
        Me.TLPAcercaDe.RowCount = 1
        Me.TLPAcercaDe.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'PanelImagen
        '
        Me.PanelImagen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PanelImagen.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'TLPCampos
        '
        Me.TLPCampos.ColumnCount = 1
        Me.TLPCampos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLPCampos.Controls.Add(Me.LBLNombreAplicacion, 0, 0)
        Me.TLPCampos.Controls.Add(Me.LBLMasDatos, 0, 1)
        Me.TLPCampos.Controls.Add(Me.LBLDescripcion, 0, 2)
        Me.TLPCampos.Controls.Add(Me.LLDireccionWeb, 0, 3)
        Me.TLPCampos.Controls.Add(Me.RTBTerminos, 0, 4)
        Me.TLPCampos.Controls.Add(Me.BTNAceptar, 0, 5)
        Me.TLPCampos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TLPCampos.RowCount = 6
        Me.TLPCampos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TLPCampos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TLPCampos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TLPCampos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TLPCampos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLPCampos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        '
        'LBLNombreAplicacion
        '
        Me.LBLNombreAplicacion.AutoSize = True
        Me.LBLNombreAplicacion.Font = New System.Drawing.Font(Me.Font, System.Drawing.FontStyle.Bold)
        Me.LBLNombreAplicacion.Margin = New System.Windows.Forms.Padding(3, 3, 3, 6)
        '
        'LBLMasDatos
        '
        Me.LBLMasDatos.AutoSize = True
        Me.LBLMasDatos.Margin = New System.Windows.Forms.Padding(3, 3, 3, 6)
        '
        'LBLDescripcion
        '
        Me.LBLDescripcion.AutoSize = True
        Me.LBLDescripcion.Margin = New System.Windows.Forms.Padding(3, 3, 3, 6)
        '
        'LLDireccionWeb
        '
        Me.LLDireccionWeb.AutoSize = True
        Me.LLDireccionWeb.Margin = New System.Windows.Forms.Padding(3, 3, 3, 6)
        '
        'RTBTerminos
        '
        Me.RTBTerminos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RTBTerminos.ReadOnly = True
        '
        'BTNAceptar
        '
        Me.BTNAceptar.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.BTNAceptar.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BTNAceptar.Text = "OK"
        '
        'AboutForm
        '
        Me.AcceptButton = Me.BTNAceptar
        Me.CancelButton = Me.BTNAceptar
        Me.ClientSize = New System.Drawing.Size(480, 300)
        Me.Controls.Add(Me.TLPAcercaDe)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TLPAcercaDe.ResumeLayout(False)
        Me.TLPCampos.ResumeLayout(False)
        Me.TLPCampos.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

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
