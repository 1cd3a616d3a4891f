<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplashForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal e As Boolean)
        If e AndAlso (components IsNot Nothing) Then components.Dispose()
        MyBase.Dispose(e)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SplashForm))
        Me.TLPPrincipal = New System.Windows.Forms.TableLayoutPanel()
        Me.LBLNombre = New System.Windows.Forms.Label()
        Me.LBLEstado = New System.Windows.Forms.Label()
        Me.PBPorcentajeCarga = New System.Windows.Forms.ProgressBar()
        Me.PanelCentral = New System.Windows.Forms.Panel()
        Me.Temporizador = New System.Windows.Forms.Timer(Me.components)
        Me.TLPPrincipal.SuspendLayout()
        Me.SuspendLayout()
        '
        'TLPPrincipal
        '
        resources.ApplyResources(Me.TLPPrincipal, "TLPPrincipal")
        Me.TLPPrincipal.BackColor = System.Drawing.Color.Transparent
        Me.TLPPrincipal.Controls.Add(Me.LBLNombre, 0, 0)
        Me.TLPPrincipal.Controls.Add(Me.LBLEstado, 0, 2)
        Me.TLPPrincipal.Controls.Add(Me.PBPorcentajeCarga, 0, 3)
        Me.TLPPrincipal.Controls.Add(Me.PanelCentral, 0, 1)
        Me.TLPPrincipal.Name = "TLPPrincipal"
        '
        'LBLNombre
        '
        resources.ApplyResources(Me.LBLNombre, "LBLNombre")
        Me.LBLNombre.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.LBLNombre.Name = "LBLNombre"
        '
        'LBLEstado
        '
        resources.ApplyResources(Me.LBLEstado, "LBLEstado")
        Me.LBLEstado.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.LBLEstado.Name = "LBLEstado"
        '
        'PBPorcentajeCarga
        '
        resources.ApplyResources(Me.PBPorcentajeCarga, "PBPorcentajeCarga")
        Me.PBPorcentajeCarga.BackColor = System.Drawing.Color.Black
        Me.PBPorcentajeCarga.ForeColor = System.Drawing.Color.Silver
        Me.PBPorcentajeCarga.Name = "PBPorcentajeCarga"
        '
        'PanelCentral
        '
        resources.ApplyResources(Me.PanelCentral, "PanelCentral")
        Me.PanelCentral.Name = "PanelCentral"
        '
        'MetaDatos
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ControlBox = False
        Me.Controls.Add(Me.TLPPrincipal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MetaDatos"
        Me.ShowInTaskbar = False
        Me.TLPPrincipal.ResumeLayout(False)
        Me.TLPPrincipal.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TLPPrincipal As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LBLNombre As System.Windows.Forms.Label
    Friend WithEvents LBLEstado As System.Windows.Forms.Label
    Friend WithEvents PBPorcentajeCarga As System.Windows.Forms.ProgressBar
    Friend WithEvents PanelCentral As System.Windows.Forms.Panel
    Friend WithEvents Temporizador As System.Windows.Forms.Timer
End Class
