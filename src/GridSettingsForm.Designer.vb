<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GridSettingsForm
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GridSettingsForm))
        Me.GBAntiAlias = New System.Windows.Forms.GroupBox()
        Me.CBRejillas = New System.Windows.Forms.ComboBox()
        Me.LBLTamañoRejilla = New System.Windows.Forms.Label()
        Me.BTNAplicarAntialias = New System.Windows.Forms.Button()
        Me.GBAntiAlias.SuspendLayout()
        Me.SuspendLayout()
        '
        'GBAntiAlias
        '
        resources.ApplyResources(Me.GBAntiAlias, "GBAntiAlias")
        Me.GBAntiAlias.Controls.Add(Me.CBRejillas)
        Me.GBAntiAlias.Controls.Add(Me.LBLTamañoRejilla)
        Me.GBAntiAlias.Controls.Add(Me.BTNAplicarAntialias)
        Me.GBAntiAlias.Name = "GBAntiAlias"
        Me.GBAntiAlias.TabStop = False
        '
        'CBRejillas
        '
        resources.ApplyResources(Me.CBRejillas, "CBRejillas")
        Me.CBRejillas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBRejillas.FormattingEnabled = True
        Me.CBRejillas.Items.AddRange(New Object() {resources.GetString("CBRejillas.Items"), resources.GetString("CBRejillas.Items1"), resources.GetString("CBRejillas.Items2")})
        Me.CBRejillas.Name = "CBRejillas"
        '
        'LBLTamañoRejilla
        '
        resources.ApplyResources(Me.LBLTamañoRejilla, "LBLTamañoRejilla")
        Me.LBLTamañoRejilla.Name = "LBLTamañoRejilla"
        '
        'BTNAplicarAntialias
        '
        resources.ApplyResources(Me.BTNAplicarAntialias, "BTNAplicarAntialias")
        Me.BTNAplicarAntialias.Name = "BTNAplicarAntialias"
        '
        'GridSettingsForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GBAntiAlias)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Ventana_Dos_Antialias"
        Me.GBAntiAlias.ResumeLayout(False)
        Me.GBAntiAlias.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GBAntiAlias As System.Windows.Forms.GroupBox
    Friend WithEvents BTNAplicarAntialias As System.Windows.Forms.Button
    Friend WithEvents LBLTamañoRejilla As System.Windows.Forms.Label
    Friend WithEvents CBRejillas As System.Windows.Forms.ComboBox
End Class
