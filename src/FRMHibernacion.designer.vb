<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRMHibernacion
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMHibernacion))
        Me.ILMiniaturasHibernaciones = New System.Windows.Forms.ImageList(Me.components)
        Me.GBHibernacion = New System.Windows.Forms.GroupBox()
        Me.CHKSeleccionarTodosLosCalculos = New System.Windows.Forms.CheckBox()
        Me.BTNDescartarCalculos = New System.Windows.Forms.Button()
        Me.BTNContinuarCalculos = New System.Windows.Forms.Button()
        Me.LVCalculosHibernados = New System.Windows.Forms.ListView()
        Me.CHIdentificador = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHPorcentaje = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHTipo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHTamaño = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GBHibernacion.SuspendLayout()
        Me.SuspendLayout()
        '
        'ILMiniaturasHibernaciones
        '
        Me.ILMiniaturasHibernaciones.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        resources.ApplyResources(Me.ILMiniaturasHibernaciones, "ILMiniaturasHibernaciones")
        Me.ILMiniaturasHibernaciones.TransparentColor = System.Drawing.Color.Transparent
        '
        'GBHibernacion
        '
        Me.GBHibernacion.Controls.Add(Me.CHKSeleccionarTodosLosCalculos)
        Me.GBHibernacion.Controls.Add(Me.BTNDescartarCalculos)
        Me.GBHibernacion.Controls.Add(Me.BTNContinuarCalculos)
        Me.GBHibernacion.Controls.Add(Me.LVCalculosHibernados)
        resources.ApplyResources(Me.GBHibernacion, "GBHibernacion")
        Me.GBHibernacion.Name = "GBHibernacion"
        Me.GBHibernacion.TabStop = False
        '
        'CHKSeleccionarTodosLosCalculos
        '
        resources.ApplyResources(Me.CHKSeleccionarTodosLosCalculos, "CHKSeleccionarTodosLosCalculos")
        Me.CHKSeleccionarTodosLosCalculos.Name = "CHKSeleccionarTodosLosCalculos"
        Me.CHKSeleccionarTodosLosCalculos.UseVisualStyleBackColor = True
        '
        'BTNDescartarCalculos
        '
        resources.ApplyResources(Me.BTNDescartarCalculos, "BTNDescartarCalculos")
        Me.BTNDescartarCalculos.Name = "BTNDescartarCalculos"
        Me.BTNDescartarCalculos.UseVisualStyleBackColor = True
        '
        'BTNContinuarCalculos
        '
        resources.ApplyResources(Me.BTNContinuarCalculos, "BTNContinuarCalculos")
        Me.BTNContinuarCalculos.Name = "BTNContinuarCalculos"
        Me.BTNContinuarCalculos.UseVisualStyleBackColor = True
        '
        'LVCalculosHibernados
        '
        Me.LVCalculosHibernados.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHIdentificador, Me.CHPorcentaje, Me.CHTipo, Me.CHTamaño})
        Me.LVCalculosHibernados.FullRowSelect = True
        Me.LVCalculosHibernados.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.LVCalculosHibernados.HideSelection = False
        resources.ApplyResources(Me.LVCalculosHibernados, "LVCalculosHibernados")
        Me.LVCalculosHibernados.Name = "LVCalculosHibernados"
        Me.LVCalculosHibernados.SmallImageList = Me.ILMiniaturasHibernaciones
        Me.LVCalculosHibernados.UseCompatibleStateImageBehavior = False
        Me.LVCalculosHibernados.View = System.Windows.Forms.View.Details
        '
        'CHIdentificador
        '
        resources.ApplyResources(Me.CHIdentificador, "CHIdentificador")
        '
        'CHPorcentaje
        '
        resources.ApplyResources(Me.CHPorcentaje, "CHPorcentaje")
        '
        'CHTipo
        '
        resources.ApplyResources(Me.CHTipo, "CHTipo")
        '
        'CHTamaño
        '
        resources.ApplyResources(Me.CHTamaño, "CHTamaño")
        '
        'FRMHibernacion
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GBHibernacion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FRMHibernacion"
        Me.ShowInTaskbar = False
        Me.GBHibernacion.ResumeLayout(False)
        Me.GBHibernacion.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ILMiniaturasHibernaciones As System.Windows.Forms.ImageList
    Friend WithEvents GBHibernacion As System.Windows.Forms.GroupBox
    Friend WithEvents LVCalculosHibernados As System.Windows.Forms.ListView
    Friend WithEvents CHTipo As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHTamaño As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHPorcentaje As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHKSeleccionarTodosLosCalculos As System.Windows.Forms.CheckBox
    Friend WithEvents BTNDescartarCalculos As System.Windows.Forms.Button
    Friend WithEvents BTNContinuarCalculos As System.Windows.Forms.Button
    Friend WithEvents CHIdentificador As System.Windows.Forms.ColumnHeader
End Class
