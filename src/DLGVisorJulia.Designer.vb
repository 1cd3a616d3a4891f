<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DLGVisorJulia
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If PBVis IsNot Nothing Then
                    PBVis.Dispose()
                End If
                If components IsNot Nothing Then
                    components.Dispose()
                End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DLGVisorJulia))
        Me.PBVisor = New System.Windows.Forms.PictureBox()
        Me.Temporizador = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PBVisor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PBVisor
        '
        resources.ApplyResources(Me.PBVisor, "PBVisor")
        Me.PBVisor.BackColor = System.Drawing.Color.Black
        Me.PBVisor.Name = "PBVisor"
        Me.PBVisor.TabStop = False
        '
        'DLGVisorJulia
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PBVisor)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DLGVisorJulia"
        CType(Me.PBVisor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PBVisor As System.Windows.Forms.PictureBox
    Friend WithEvents Temporizador As System.Windows.Forms.Timer
End Class
