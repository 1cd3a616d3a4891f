<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DLGImportarArchivos
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DLGImportarArchivos))
        Me.TXTRuta = New System.Windows.Forms.TextBox
        Me.OFDVersion = New System.Windows.Forms.OpenFileDialog
        Me.PDatos = New System.Windows.Forms.Panel
        Me.LBLVersion = New System.Windows.Forms.Label
        Me.LVDatosAplicacion = New System.Windows.Forms.ListView
        Me.CHCarpetas = New System.Windows.Forms.ColumnHeader
        Me.CHArchivos = New System.Windows.Forms.ColumnHeader
        Me.CHKSeleccionarTodo = New System.Windows.Forms.CheckBox
        Me.LBLNumeroDeArchivos = New System.Windows.Forms.Label
        Me.TLPBotones = New System.Windows.Forms.TableLayoutPanel
        Me.BTNExaminar = New System.Windows.Forms.Button
        Me.BTNCancelar = New System.Windows.Forms.Button
        Me.BTNImportar = New System.Windows.Forms.Button
        Me.PDatos.SuspendLayout()
        Me.TLPBotones.SuspendLayout()
        Me.SuspendLayout()
        '
        'TXTRuta
        '
        resources.ApplyResources(Me.TXTRuta, "TXTRuta")
        Me.TXTRuta.ForeColor = System.Drawing.Color.Gray
        Me.TXTRuta.Name = "TXTRuta"
        Me.TXTRuta.ReadOnly = True
        '
        'OFDVersion
        '
        resources.ApplyResources(Me.OFDVersion, "OFDVersion")
        '
        'PDatos
        '
        Me.PDatos.Controls.Add(Me.LBLVersion)
        Me.PDatos.Controls.Add(Me.LVDatosAplicacion)
        Me.PDatos.Controls.Add(Me.CHKSeleccionarTodo)
        resources.ApplyResources(Me.PDatos, "PDatos")
        Me.PDatos.Name = "PDatos"
        '
        'LBLVersion
        '
        resources.ApplyResources(Me.LBLVersion, "LBLVersion")
        Me.LBLVersion.Name = "LBLVersion"
        '
        'LVDatosAplicacion
        '
        Me.LVDatosAplicacion.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHCarpetas, Me.CHArchivos})
        resources.ApplyResources(Me.LVDatosAplicacion, "LVDatosAplicacion")
        Me.LVDatosAplicacion.FullRowSelect = True
        Me.LVDatosAplicacion.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.LVDatosAplicacion.HideSelection = False
        Me.LVDatosAplicacion.Name = "LVDatosAplicacion"
        Me.LVDatosAplicacion.UseCompatibleStateImageBehavior = False
        Me.LVDatosAplicacion.View = System.Windows.Forms.View.Details
        '
        'CHCarpetas
        '
        resources.ApplyResources(Me.CHCarpetas, "CHCarpetas")
        '
        'CHArchivos
        '
        resources.ApplyResources(Me.CHArchivos, "CHArchivos")
        '
        'CHKSeleccionarTodo
        '
        resources.ApplyResources(Me.CHKSeleccionarTodo, "CHKSeleccionarTodo")
        Me.CHKSeleccionarTodo.Name = "CHKSeleccionarTodo"
        Me.CHKSeleccionarTodo.UseVisualStyleBackColor = True
        '
        'LBLNumeroDeArchivos
        '
        resources.ApplyResources(Me.LBLNumeroDeArchivos, "LBLNumeroDeArchivos")
        Me.LBLNumeroDeArchivos.Name = "LBLNumeroDeArchivos"
        '
        'TLPBotones
        '
        resources.ApplyResources(Me.TLPBotones, "TLPBotones")
        Me.TLPBotones.Controls.Add(Me.BTNExaminar, 0, 0)
        Me.TLPBotones.Controls.Add(Me.BTNCancelar, 1, 0)
        Me.TLPBotones.Name = "TLPBotones"
        '
        'BTNExaminar
        '
        resources.ApplyResources(Me.BTNExaminar, "BTNExaminar")
        Me.BTNExaminar.Name = "BTNExaminar"
        Me.BTNExaminar.UseVisualStyleBackColor = True
        '
        'BTNCancelar
        '
        resources.ApplyResources(Me.BTNCancelar, "BTNCancelar")
        Me.BTNCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTNCancelar.Name = "BTNCancelar"
        '
        'BTNImportar
        '
        resources.ApplyResources(Me.BTNImportar, "BTNImportar")
        Me.BTNImportar.Name = "BTNImportar"
        '
        'DLGImportarArchivos
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LBLNumeroDeArchivos)
        Me.Controls.Add(Me.TLPBotones)
        Me.Controls.Add(Me.BTNImportar)
        Me.Controls.Add(Me.PDatos)
        Me.Controls.Add(Me.TXTRuta)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DLGImportarArchivos"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.PDatos.ResumeLayout(False)
        Me.PDatos.PerformLayout()
        Me.TLPBotones.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TXTRuta As System.Windows.Forms.TextBox
    Friend WithEvents OFDVersion As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PDatos As System.Windows.Forms.Panel
    Friend WithEvents LBLVersion As System.Windows.Forms.Label
    Friend WithEvents LVDatosAplicacion As System.Windows.Forms.ListView
    Friend WithEvents CHCarpetas As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHArchivos As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHKSeleccionarTodo As System.Windows.Forms.CheckBox
    Friend WithEvents LBLNumeroDeArchivos As System.Windows.Forms.Label
    Friend WithEvents TLPBotones As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BTNExaminar As System.Windows.Forms.Button
    Friend WithEvents BTNCancelar As System.Windows.Forms.Button
    Friend WithEvents BTNImportar As System.Windows.Forms.Button
End Class
