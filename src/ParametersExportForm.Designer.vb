<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParametersExportForm
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal e As Boolean)
        If e AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(e)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ParametersExportForm))
        Me.GBExportar = New System.Windows.Forms.GroupBox
        Me.RBSencillo = New System.Windows.Forms.RadioButton
        Me.RBCompleto = New System.Windows.Forms.RadioButton
        Me.BTNExportar = New System.Windows.Forms.Button
        Me.TXTDatos = New System.Windows.Forms.TextBox
        Me.PBVistaPrevia = New System.Windows.Forms.PictureBox
        Me.SFDExportarParametros = New System.Windows.Forms.SaveFileDialog
        Me.GBExportar.SuspendLayout()
        CType(Me.PBVistaPrevia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GBExportar
        '
        resources.ApplyResources(Me.GBExportar, "GBExportar")
        Me.GBExportar.Controls.Add(Me.RBSencillo)
        Me.GBExportar.Controls.Add(Me.RBCompleto)
        Me.GBExportar.Controls.Add(Me.BTNExportar)
        Me.GBExportar.Controls.Add(Me.TXTDatos)
        Me.GBExportar.Controls.Add(Me.PBVistaPrevia)
        Me.GBExportar.Name = "GBExportar"
        Me.GBExportar.TabStop = False
        '
        'RBSencillo
        '
        resources.ApplyResources(Me.RBSencillo, "RBSencillo")
        Me.RBSencillo.Name = "RBSencillo"
        Me.RBSencillo.UseVisualStyleBackColor = True
        '
        'RBCompleto
        '
        resources.ApplyResources(Me.RBCompleto, "RBCompleto")
        Me.RBCompleto.Checked = True
        Me.RBCompleto.Name = "RBCompleto"
        Me.RBCompleto.TabStop = True
        Me.RBCompleto.UseVisualStyleBackColor = True
        '
        'BTNExportar
        '
        resources.ApplyResources(Me.BTNExportar, "BTNExportar")
        Me.BTNExportar.Name = "BTNExportar"
        Me.BTNExportar.UseVisualStyleBackColor = True
        '
        'TXTDatos
        '
        resources.ApplyResources(Me.TXTDatos, "TXTDatos")
        Me.TXTDatos.ForeColor = System.Drawing.Color.Gray
        Me.TXTDatos.Name = "TXTDatos"
        Me.TXTDatos.ReadOnly = True
        '
        'PBVistaPrevia
        '
        resources.ApplyResources(Me.PBVistaPrevia, "PBVistaPrevia")
        Me.PBVistaPrevia.BackColor = System.Drawing.Color.Black
        Me.PBVistaPrevia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PBVistaPrevia.Name = "PBVistaPrevia"
        Me.PBVistaPrevia.TabStop = False
        '
        'SFDExportarParametros
        '
        resources.ApplyResources(Me.SFDExportarParametros, "SFDExportarParametros")
        '
        'ParametersExportForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GBExportar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "ParametersExportForm"
        Me.ShowInTaskbar = False
        Me.GBExportar.ResumeLayout(False)
        Me.GBExportar.PerformLayout()
        CType(Me.PBVistaPrevia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GBExportar As System.Windows.Forms.GroupBox
    Friend WithEvents PBVistaPrevia As System.Windows.Forms.PictureBox
    Friend WithEvents BTNExportar As System.Windows.Forms.Button
    Friend WithEvents TXTDatos As System.Windows.Forms.TextBox
    Friend WithEvents SFDExportarParametros As System.Windows.Forms.SaveFileDialog
    Friend WithEvents RBSencillo As System.Windows.Forms.RadioButton
    Friend WithEvents RBCompleto As System.Windows.Forms.RadioButton
End Class
