<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MessageDialog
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MessageDialog))
        Me.TLPBotones = New System.Windows.Forms.TableLayoutPanel
        Me.BTNCerrar = New System.Windows.Forms.Button
        Me.TLPMensaje = New System.Windows.Forms.TableLayoutPanel
        Me.PBIcono = New System.Windows.Forms.PictureBox
        Me.TLPTexto = New System.Windows.Forms.TableLayoutPanel
        Me.LBLMensaje = New System.Windows.Forms.Label
        Me.LNKEnlace = New System.Windows.Forms.LinkLabel
        Me.TLPBotones.SuspendLayout()
        Me.TLPMensaje.SuspendLayout()
        CType(Me.PBIcono, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TLPTexto.SuspendLayout()
        Me.SuspendLayout()
        '
        'TLPBotones
        '
        resources.ApplyResources(Me.TLPBotones, "TLPBotones")
        Me.TLPBotones.Controls.Add(Me.BTNCerrar, 1, 0)
        Me.TLPBotones.Name = "TLPBotones"
        '
        'BTNCerrar
        '
        resources.ApplyResources(Me.BTNCerrar, "BTNCerrar")
        Me.BTNCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTNCerrar.Name = "BTNCerrar"
        '
        'TLPMensaje
        '
        resources.ApplyResources(Me.TLPMensaje, "TLPMensaje")
        Me.TLPMensaje.Controls.Add(Me.PBIcono, 0, 0)
        Me.TLPMensaje.Controls.Add(Me.TLPTexto, 1, 0)
        Me.TLPMensaje.Name = "TLPMensaje"
        '
        'PBIcono
        '
        resources.ApplyResources(Me.PBIcono, "PBIcono")
        Me.PBIcono.Name = "PBIcono"
        Me.PBIcono.TabStop = False
        '
        'TLPTexto
        '
        resources.ApplyResources(Me.TLPTexto, "TLPTexto")
        Me.TLPTexto.Controls.Add(Me.LBLMensaje, 0, 0)
        Me.TLPTexto.Controls.Add(Me.LNKEnlace, 0, 1)
        Me.TLPTexto.Name = "TLPTexto"
        '
        'LBLMensaje
        '
        resources.ApplyResources(Me.LBLMensaje, "LBLMensaje")
        Me.LBLMensaje.Name = "LBLMensaje"
        '
        'LNKEnlace
        '
        Me.LNKEnlace.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        resources.ApplyResources(Me.LNKEnlace, "LNKEnlace")
        Me.LNKEnlace.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.LNKEnlace.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LNKEnlace.Name = "LNKEnlace"
        Me.LNKEnlace.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'MessageDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TLPMensaje)
        Me.Controls.Add(Me.TLPBotones)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MessageDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.TLPBotones.ResumeLayout(False)
        Me.TLPMensaje.ResumeLayout(False)
        CType(Me.PBIcono, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TLPTexto.ResumeLayout(False)
        Me.TLPTexto.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TLPBotones As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BTNCerrar As System.Windows.Forms.Button
    Friend WithEvents TLPMensaje As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PBIcono As System.Windows.Forms.PictureBox
    Friend WithEvents TLPTexto As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LBLMensaje As System.Windows.Forms.Label
    Friend WithEvents LNKEnlace As System.Windows.Forms.LinkLabel
End Class
