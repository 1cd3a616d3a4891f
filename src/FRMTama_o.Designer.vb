<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRMTamaño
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMTamaño))
        Me.GBAjustarTamaño = New System.Windows.Forms.GroupBox()
        Me.PEncadenado = New System.Windows.Forms.Panel()
        Me.PBVistaPrevia = New System.Windows.Forms.PictureBox()
        Me.CHKVerTamañoActual = New System.Windows.Forms.CheckBox()
        Me.BTNAplicar = New System.Windows.Forms.Button()
        Me.LBLValorAlto = New System.Windows.Forms.Label()
        Me.LBLValorAncho = New System.Windows.Forms.Label()
        Me.HSBAlto = New System.Windows.Forms.HScrollBar()
        Me.HSBAncho = New System.Windows.Forms.HScrollBar()
        Me.LBLAlto = New System.Windows.Forms.Label()
        Me.LBLAncho = New System.Windows.Forms.Label()
        Me.LBLValorRelacionAspecto = New System.Windows.Forms.Label()
        Me.RBLibre = New System.Windows.Forms.RadioButton()
        Me.RB177 = New System.Windows.Forms.RadioButton()
        Me.RB160 = New System.Windows.Forms.RadioButton()
        Me.RB150 = New System.Windows.Forms.RadioButton()
        Me.RB133 = New System.Windows.Forms.RadioButton()
        Me.RB100 = New System.Windows.Forms.RadioButton()
        Me.GBAjustarTamaño.SuspendLayout()
        CType(Me.PBVistaPrevia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GBAjustarTamaño
        '
        Me.GBAjustarTamaño.Controls.Add(Me.PEncadenado)
        Me.GBAjustarTamaño.Controls.Add(Me.PBVistaPrevia)
        Me.GBAjustarTamaño.Controls.Add(Me.CHKVerTamañoActual)
        Me.GBAjustarTamaño.Controls.Add(Me.BTNAplicar)
        Me.GBAjustarTamaño.Controls.Add(Me.LBLValorAlto)
        Me.GBAjustarTamaño.Controls.Add(Me.LBLValorAncho)
        Me.GBAjustarTamaño.Controls.Add(Me.HSBAlto)
        Me.GBAjustarTamaño.Controls.Add(Me.HSBAncho)
        Me.GBAjustarTamaño.Controls.Add(Me.LBLAlto)
        Me.GBAjustarTamaño.Controls.Add(Me.LBLAncho)
        Me.GBAjustarTamaño.Controls.Add(Me.LBLValorRelacionAspecto)
        Me.GBAjustarTamaño.Controls.Add(Me.RBLibre)
        Me.GBAjustarTamaño.Controls.Add(Me.RB177)
        Me.GBAjustarTamaño.Controls.Add(Me.RB160)
        Me.GBAjustarTamaño.Controls.Add(Me.RB150)
        Me.GBAjustarTamaño.Controls.Add(Me.RB133)
        Me.GBAjustarTamaño.Controls.Add(Me.RB100)
        resources.ApplyResources(Me.GBAjustarTamaño, "GBAjustarTamaño")
        Me.GBAjustarTamaño.Name = "GBAjustarTamaño"
        Me.GBAjustarTamaño.TabStop = False
        '
        'PEncadenado
        '
        resources.ApplyResources(Me.PEncadenado, "PEncadenado")
        Me.PEncadenado.Name = "PEncadenado"
        '
        'PBVistaPrevia
        '
        Me.PBVistaPrevia.BackColor = System.Drawing.Color.Black
        Me.PBVistaPrevia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.PBVistaPrevia, "PBVistaPrevia")
        Me.PBVistaPrevia.Name = "PBVistaPrevia"
        Me.PBVistaPrevia.TabStop = False
        '
        'CHKVerTamañoActual
        '
        resources.ApplyResources(Me.CHKVerTamañoActual, "CHKVerTamañoActual")
        Me.CHKVerTamañoActual.Checked = True
        Me.CHKVerTamañoActual.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKVerTamañoActual.Name = "CHKVerTamañoActual"
        Me.CHKVerTamañoActual.UseVisualStyleBackColor = True
        '
        'BTNAplicar
        '
        resources.ApplyResources(Me.BTNAplicar, "BTNAplicar")
        Me.BTNAplicar.Name = "BTNAplicar"
        '
        'LBLValorAlto
        '
        resources.ApplyResources(Me.LBLValorAlto, "LBLValorAlto")
        Me.LBLValorAlto.Name = "LBLValorAlto"
        '
        'LBLValorAncho
        '
        resources.ApplyResources(Me.LBLValorAncho, "LBLValorAncho")
        Me.LBLValorAncho.Name = "LBLValorAncho"
        '
        'HSBAlto
        '
        resources.ApplyResources(Me.HSBAlto, "HSBAlto")
        Me.HSBAlto.Name = "HSBAlto"
        '
        'HSBAncho
        '
        resources.ApplyResources(Me.HSBAncho, "HSBAncho")
        Me.HSBAncho.Name = "HSBAncho"
        '
        'LBLAlto
        '
        resources.ApplyResources(Me.LBLAlto, "LBLAlto")
        Me.LBLAlto.Name = "LBLAlto"
        '
        'LBLAncho
        '
        resources.ApplyResources(Me.LBLAncho, "LBLAncho")
        Me.LBLAncho.Name = "LBLAncho"
        '
        'LBLValorRelacionAspecto
        '
        resources.ApplyResources(Me.LBLValorRelacionAspecto, "LBLValorRelacionAspecto")
        Me.LBLValorRelacionAspecto.Name = "LBLValorRelacionAspecto"
        '
        'RBLibre
        '
        resources.ApplyResources(Me.RBLibre, "RBLibre")
        Me.RBLibre.Name = "RBLibre"
        Me.RBLibre.UseVisualStyleBackColor = True
        '
        'RB177
        '
        resources.ApplyResources(Me.RB177, "RB177")
        Me.RB177.Name = "RB177"
        Me.RB177.UseVisualStyleBackColor = True
        '
        'RB160
        '
        resources.ApplyResources(Me.RB160, "RB160")
        Me.RB160.Name = "RB160"
        Me.RB160.UseVisualStyleBackColor = True
        '
        'RB150
        '
        resources.ApplyResources(Me.RB150, "RB150")
        Me.RB150.Name = "RB150"
        Me.RB150.UseVisualStyleBackColor = True
        '
        'RB133
        '
        resources.ApplyResources(Me.RB133, "RB133")
        Me.RB133.Name = "RB133"
        Me.RB133.UseVisualStyleBackColor = True
        '
        'RB100
        '
        resources.ApplyResources(Me.RB100, "RB100")
        Me.RB100.Name = "RB100"
        Me.RB100.UseVisualStyleBackColor = True
        '
        'FRMTamaño
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GBAjustarTamaño)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "FRMTamaño"
        Me.ShowInTaskbar = False
        Me.GBAjustarTamaño.ResumeLayout(False)
        Me.GBAjustarTamaño.PerformLayout()
        CType(Me.PBVistaPrevia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GBAjustarTamaño As System.Windows.Forms.GroupBox
    Friend WithEvents LBLValorRelacionAspecto As System.Windows.Forms.Label
    Friend WithEvents RBLibre As System.Windows.Forms.RadioButton
    Friend WithEvents RB177 As System.Windows.Forms.RadioButton
    Friend WithEvents RB160 As System.Windows.Forms.RadioButton
    Friend WithEvents RB150 As System.Windows.Forms.RadioButton
    Friend WithEvents RB133 As System.Windows.Forms.RadioButton
    Friend WithEvents RB100 As System.Windows.Forms.RadioButton
    Friend WithEvents BTNAplicar As System.Windows.Forms.Button
    Friend WithEvents LBLValorAlto As System.Windows.Forms.Label
    Friend WithEvents LBLValorAncho As System.Windows.Forms.Label
    Friend WithEvents HSBAlto As System.Windows.Forms.HScrollBar
    Friend WithEvents HSBAncho As System.Windows.Forms.HScrollBar
    Friend WithEvents LBLAlto As System.Windows.Forms.Label
    Friend WithEvents LBLAncho As System.Windows.Forms.Label
    Friend WithEvents CHKVerTamañoActual As System.Windows.Forms.CheckBox
    Friend WithEvents PBVistaPrevia As System.Windows.Forms.PictureBox
    Friend WithEvents PEncadenado As System.Windows.Forms.Panel
End Class
