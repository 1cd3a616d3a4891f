<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsForm
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal e As Boolean)
        If e AndAlso (components IsNot Nothing) Then components.Dispose()
        MyBase.Dispose(e)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsForm))
        Me.GBOpcionesSinCalculo = New System.Windows.Forms.GroupBox()
        Me.CHKRefresco = New System.Windows.Forms.CheckBox()
        Me.CHKGuardar = New System.Windows.Forms.CheckBox()
        Me.GBOpcionesConCalculo = New System.Windows.Forms.GroupBox()
        Me.CBRejillas = New System.Windows.Forms.ComboBox()
        Me.PColorUltimaIteracion = New System.Windows.Forms.Panel()
        Me.CHKColorearUltimaIteracion = New System.Windows.Forms.CheckBox()
        Me.CHKAntiAlias = New System.Windows.Forms.CheckBox()
        Me.CDColorUltimaIteracion = New System.Windows.Forms.ColorDialog()
        Me.GBOpcionesSinCalculo.SuspendLayout()
        Me.GBOpcionesConCalculo.SuspendLayout()
        Me.SuspendLayout()
        '
        'GBOpcionesSinCalculo
        '
        Me.GBOpcionesSinCalculo.Controls.Add(Me.CHKRefresco)
        Me.GBOpcionesSinCalculo.Controls.Add(Me.CHKGuardar)
        resources.ApplyResources(Me.GBOpcionesSinCalculo, "GBOpcionesSinCalculo")
        Me.GBOpcionesSinCalculo.Name = "GBOpcionesSinCalculo"
        Me.GBOpcionesSinCalculo.TabStop = False
        '
        'CHKRefresco
        '
        resources.ApplyResources(Me.CHKRefresco, "CHKRefresco")
        Me.CHKRefresco.Name = "CHKRefresco"
        Me.CHKRefresco.UseVisualStyleBackColor = True
        '
        'CHKGuardar
        '
        resources.ApplyResources(Me.CHKGuardar, "CHKGuardar")
        Me.CHKGuardar.Name = "CHKGuardar"
        Me.CHKGuardar.UseVisualStyleBackColor = True
        '
        'GBOpcionesConCalculo
        '
        Me.GBOpcionesConCalculo.Controls.Add(Me.CBRejillas)
        Me.GBOpcionesConCalculo.Controls.Add(Me.PColorUltimaIteracion)
        Me.GBOpcionesConCalculo.Controls.Add(Me.CHKColorearUltimaIteracion)
        Me.GBOpcionesConCalculo.Controls.Add(Me.CHKAntiAlias)
        resources.ApplyResources(Me.GBOpcionesConCalculo, "GBOpcionesConCalculo")
        Me.GBOpcionesConCalculo.Name = "GBOpcionesConCalculo"
        Me.GBOpcionesConCalculo.TabStop = False
        '
        'CBRejillas
        '
        Me.CBRejillas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBRejillas.FormattingEnabled = True
        Me.CBRejillas.Items.AddRange(New Object() {resources.GetString("CBRejillas.Items"), resources.GetString("CBRejillas.Items1"), resources.GetString("CBRejillas.Items2")})
        resources.ApplyResources(Me.CBRejillas, "CBRejillas")
        Me.CBRejillas.Name = "CBRejillas"
        '
        'PColorUltimaIteracion
        '
        Me.PColorUltimaIteracion.BackColor = System.Drawing.Color.Black
        Me.PColorUltimaIteracion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PColorUltimaIteracion.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.PColorUltimaIteracion, "PColorUltimaIteracion")
        Me.PColorUltimaIteracion.Name = "PColorUltimaIteracion"
        '
        'CHKColorearUltimaIteracion
        '
        resources.ApplyResources(Me.CHKColorearUltimaIteracion, "CHKColorearUltimaIteracion")
        Me.CHKColorearUltimaIteracion.Name = "CHKColorearUltimaIteracion"
        Me.CHKColorearUltimaIteracion.UseVisualStyleBackColor = True
        '
        'CHKAntiAlias
        '
        resources.ApplyResources(Me.CHKAntiAlias, "CHKAntiAlias")
        Me.CHKAntiAlias.Name = "CHKAntiAlias"
        Me.CHKAntiAlias.UseVisualStyleBackColor = True
        '
        'CDColorUltimaIteracion
        '
        Me.CDColorUltimaIteracion.AnyColor = True
        Me.CDColorUltimaIteracion.FullOpen = True
        Me.CDColorUltimaIteracion.SolidColorOnly = True
        '
        'FOpciones
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GBOpcionesConCalculo)
        Me.Controls.Add(Me.GBOpcionesSinCalculo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FOpciones"
        Me.GBOpcionesSinCalculo.ResumeLayout(False)
        Me.GBOpcionesSinCalculo.PerformLayout()
        Me.GBOpcionesConCalculo.ResumeLayout(False)
        Me.GBOpcionesConCalculo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GBOpcionesSinCalculo As System.Windows.Forms.GroupBox
    Friend WithEvents CHKRefresco As System.Windows.Forms.CheckBox
    Friend WithEvents CHKGuardar As System.Windows.Forms.CheckBox
    Friend WithEvents GBOpcionesConCalculo As System.Windows.Forms.GroupBox
    Friend WithEvents CHKColorearUltimaIteracion As System.Windows.Forms.CheckBox
    Friend WithEvents CHKAntiAlias As System.Windows.Forms.CheckBox
    Friend WithEvents PColorUltimaIteracion As System.Windows.Forms.Panel
    Friend WithEvents CDColorUltimaIteracion As System.Windows.Forms.ColorDialog
    Friend WithEvents CBRejillas As System.Windows.Forms.ComboBox
End Class
