<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class PointsEditorForm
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

    Friend WithEvents RootLayout As System.Windows.Forms.TableLayoutPanel

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'puede modificarse utilizando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PointsEditorForm))
        Me.RootLayout = New System.Windows.Forms.TableLayoutPanel
        Me.FieldsLayout = New System.Windows.Forms.TableLayoutPanel
        Me.PointsList = New System.Windows.Forms.ListView
        Me.NameColumn = New System.Windows.Forms.ColumnHeader
        Me.TypeColumn = New System.Windows.Forms.ColumnHeader
        Me.CommentColumn = New System.Windows.Forms.ColumnHeader
        Me.ThumbnailList = New System.Windows.Forms.ImageList(Me.components)
        Me.ButtonsLayout = New System.Windows.Forms.TableLayoutPanel
        Me.CancelButton = New System.Windows.Forms.Button
        Me.SaveButton = New System.Windows.Forms.Button
        Me.ResetButton = New System.Windows.Forms.Button
        Me.PointsLabel = New System.Windows.Forms.Label
        Me.OptionsPanel = New System.Windows.Forms.Panel
        Me.ImportWizardLabel = New System.Windows.Forms.Label
        Me.ImportWizardCheck = New System.Windows.Forms.CheckBox
        Me.LanguageBox = New System.Windows.Forms.ComboBox
        Me.LanguageLabel = New System.Windows.Forms.Label
        Me.ImagePanel = New System.Windows.Forms.Panel
        Me.RootLayout.SuspendLayout()
        Me.FieldsLayout.SuspendLayout()
        Me.ButtonsLayout.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'RootLayout
        '
        resources.ApplyResources(Me.RootLayout, "TLPAcercaDe")
        Me.RootLayout.Controls.Add(Me.FieldsLayout, 1, 0)
        Me.RootLayout.Controls.Add(Me.ImagePanel, 0, 0)
        Me.RootLayout.Name = "TLPAcercaDe"
        '
        'FieldsLayout
        '
        resources.ApplyResources(Me.FieldsLayout, "TLPCampos")
        Me.FieldsLayout.Controls.Add(Me.PointsList, 0, 1)
        Me.FieldsLayout.Controls.Add(Me.ButtonsLayout, 0, 3)
        Me.FieldsLayout.Controls.Add(Me.PointsLabel, 0, 0)
        Me.FieldsLayout.Controls.Add(Me.OptionsPanel, 0, 2)
        Me.FieldsLayout.Name = "TLPCampos"
        '
        'PointsList
        '
        resources.ApplyResources(Me.PointsList, "LVPuntosRegistrados")
        Me.PointsList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameColumn, Me.TypeColumn, Me.CommentColumn})
        Me.PointsList.FullRowSelect = True
        Me.PointsList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.PointsList.HideSelection = False
        Me.PointsList.Name = "LVPuntosRegistrados"
        Me.PointsList.SmallImageList = Me.ThumbnailList
        Me.PointsList.UseCompatibleStateImageBehavior = False
        Me.PointsList.View = System.Windows.Forms.View.Details
        '
        'NameColumn
        '
        resources.ApplyResources(Me.NameColumn, "CHNombre")
        '
        'TypeColumn
        '
        resources.ApplyResources(Me.TypeColumn, "CHTipoPG")
        '
        'CommentColumn
        '
        resources.ApplyResources(Me.CommentColumn, "CHComentario")
        '
        'ThumbnailList
        '
        Me.ThumbnailList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        resources.ApplyResources(Me.ThumbnailList, "ILMiniaturasPuntos")
        Me.ThumbnailList.TransparentColor = System.Drawing.Color.Transparent
        '
        'ButtonsLayout
        '
        resources.ApplyResources(Me.ButtonsLayout, "TLPBotones")
        Me.ButtonsLayout.Controls.Add(Me.CancelButton, 0, 0)
        Me.ButtonsLayout.Controls.Add(Me.SaveButton, 2, 0)
        Me.ButtonsLayout.Controls.Add(Me.ResetButton, 1, 0)
        Me.ButtonsLayout.Name = "TLPBotones"
        '
        'CancelButton
        '
        resources.ApplyResources(Me.CancelButton, "BTNCancelar")
        Me.CancelButton.Name = "BTNCancelar"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        resources.ApplyResources(Me.SaveButton, "BTNGuardar")
        Me.SaveButton.Name = "BTNGuardar"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'ResetButton
        '
        resources.ApplyResources(Me.ResetButton, "BTNResetear")
        Me.ResetButton.Name = "BTNResetear"
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'PointsLabel
        '
        resources.ApplyResources(Me.PointsLabel, "LBLPuntos")
        Me.PointsLabel.Name = "LBLPuntos"
        '
        'OptionsPanel
        '
        resources.ApplyResources(Me.OptionsPanel, "PanelOpciones")
        Me.OptionsPanel.Controls.Add(Me.ImportWizardLabel)
        Me.OptionsPanel.Controls.Add(Me.ImportWizardCheck)
        Me.OptionsPanel.Controls.Add(Me.LanguageBox)
        Me.OptionsPanel.Controls.Add(Me.LanguageLabel)
        Me.OptionsPanel.Name = "PanelOpciones"
        '
        'ImportWizardLabel
        '
        resources.ApplyResources(Me.ImportWizardLabel, "LBLAsistenteDeImportacion")
        Me.ImportWizardLabel.Name = "LBLAsistenteDeImportacion"
        '
        'ImportWizardCheck
        '
        resources.ApplyResources(Me.ImportWizardCheck, "CHKAsistenteDeImportacion")
        Me.ImportWizardCheck.Name = "CHKAsistenteDeImportacion"
        Me.ImportWizardCheck.UseVisualStyleBackColor = True
        '
        'LanguageBox
        '
        resources.ApplyResources(Me.LanguageBox, "CBIdioma")
        Me.LanguageBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LanguageBox.FormattingEnabled = True
        Me.LanguageBox.Items.AddRange(New Object() {resources.GetString("CBIdioma.Items"), resources.GetString("CBIdioma.Items1"), resources.GetString("CBIdioma.Items2")})
        Me.LanguageBox.Name = "CBIdioma"
        '
        'LanguageLabel
        '
        resources.ApplyResources(Me.LanguageLabel, "LBLIdioma")
        Me.LanguageLabel.Name = "LBLIdioma"
        '
        'ImagePanel
        '
        resources.ApplyResources(Me.ImagePanel, "PanelImagen")
        Me.ImagePanel.Name = "PanelImagen"
        '
        'PointsEditorForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RootLayout)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PointsEditorForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.RootLayout.ResumeLayout(False)
        Me.FieldsLayout.ResumeLayout(False)
        Me.FieldsLayout.PerformLayout()
        Me.ButtonsLayout.ResumeLayout(False)
        Me.OptionsPanel.ResumeLayout(False)
        Me.OptionsPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImagePanel As System.Windows.Forms.Panel
    Friend WithEvents FieldsLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PointsList As System.Windows.Forms.ListView
    Friend WithEvents NameColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents TypeColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents CommentColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents OptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents LanguageBox As System.Windows.Forms.ComboBox
    Friend WithEvents LanguageLabel As System.Windows.Forms.Label
    Friend WithEvents PointsLabel As System.Windows.Forms.Label
    Friend WithEvents ThumbnailList As System.Windows.Forms.ImageList
    Friend WithEvents ButtonsLayout As System.Windows.Forms.TableLayoutPanel
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents ImportWizardCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ImportWizardLabel As System.Windows.Forms.Label

End Class
