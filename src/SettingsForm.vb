' Options window that mirrors and edits the rendering settings of the main window's active child
' document. UpdateControlsFromSettings copies the child's values into the controls while
' LocalizationSettings._showTerms is True. The handlers that test that flag ignore those
' programmatic changes, so loading values doesn't write them back or redraw. A change by the user
' is stored on the active child; when the child is not calculating, the handler then redraws it or
' runs ToolsForm.ApplyAntiAlias. A grid choice is copied to ToolsForm's combo box and always ends
' by turning antialiasing on.
Partial Friend NotInheritable Class SettingsForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()
        'Add cualquier inicialización después de la llamada a InitializeComponent()
    End Sub

    Friend Sub UpdateControlsFromSettings(ByVal estado As GridState)
        LocalizationSettings._showTerms = True
        ' Bifurcation and Buddhabrot kinds get a different resource text for the last-iteration
        ' box; both variants end with the same suffix.
        If Not FlagsHelper.IsBifurcation(My.Forms.MainForm.ActiveChild.Kind) And Not FlagsHelper.IsBuddhabrot(My.Forms.MainForm.ActiveChild.Kind) Then
            CHKColorearUltimaIteracion.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671543061), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671546041)
        Else
            CHKColorearUltimaIteracion.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671543093), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671546041)
        End If

        ' Only the three grid modes listed here change the selection; any other mode leaves the
        ' previous item selected.
        Select Case My.Forms.MainForm.ActiveChild.GridMode
            Case ColorizeMode.Grid2x2
                CBRejillas.SelectedItem = StringDecoder.GetText(-671544495)
            Case ColorizeMode.Grid4x4
                CBRejillas.SelectedItem = StringDecoder.GetText(-671544485)
            Case ColorizeMode.Grid8x8
                CBRejillas.SelectedItem = StringDecoder.GetText(-671544667)
        End Select

        ' Calculating disables only the with-calculation group and leaves the without-calculation
        ' group as it was. Ready and Finished enable the without-calculation group, and enable the
        ' with-calculation group only when IsActiveDocumentUnchanged returns False.
        Select Case estado
            Case GridState.Calculating
                GBOpcionesConCalculo.Enabled = False
                CHKGuardar.Checked = My.Forms.MainForm.ActiveChild.AutoSave
                CHKRefresco.Checked = My.Forms.MainForm.ActiveChild.AutoRefresh
                CHKAntiAlias.Checked = CBool(IIf(My.Forms.MainForm.ActiveChild.AntiAlias = RepeatChoice.Yes, True, False))
                CHKColorearUltimaIteracion.Checked = My.Forms.MainForm.ActiveChild.ColorLastIteration
                CDColorUltimaIteracion.Color = My.Forms.MainForm.ActiveChild.LastIterationColor
                PColorUltimaIteracion.BackColor = My.Forms.MainForm.ActiveChild.LastIterationColor
            Case GridState.Ready, GridState.Finished
                CHKGuardar.Checked = My.Forms.MainForm.ActiveChild.AutoSave
                CHKRefresco.Checked = My.Forms.MainForm.ActiveChild.AutoRefresh
                CHKAntiAlias.Checked = CBool(IIf(My.Forms.MainForm.ActiveChild.AntiAlias = RepeatChoice.Yes, True, False))
                CHKColorearUltimaIteracion.Checked = My.Forms.MainForm.ActiveChild.ColorLastIteration
                CDColorUltimaIteracion.Color = My.Forms.MainForm.ActiveChild.LastIterationColor
                PColorUltimaIteracion.BackColor = My.Forms.MainForm.ActiveChild.LastIterationColor
                Dim tipo As FractalKind = My.Forms.MainForm.ActiveChild.Kind
                ' Antialiasing and grid choice are offered only for kinds that are neither
                ' bifurcation nor Buddhabrot.
                CHKAntiAlias.Enabled = CBool(IIf(Not FlagsHelper.IsBifurcation(tipo) And Not FlagsHelper.IsBuddhabrot(tipo), True, False))
                CBRejillas.Enabled = CBool(IIf(Not FlagsHelper.IsBifurcation(tipo) And Not FlagsHelper.IsBuddhabrot(tipo), True, False))
                GBOpcionesSinCalculo.Enabled = True
                GBOpcionesConCalculo.Enabled = Not My.Forms.MainForm.IsActiveDocumentUnchanged()
            ' With no document the boxes are cleared and the panel shows the system control
            ' colour, but the colour dialog keeps its last colour.
            Case GridState.NoDocument
                GBOpcionesSinCalculo.Enabled = False
                GBOpcionesConCalculo.Enabled = False
                PColorUltimaIteracion.BackColor = SystemColors.Control
                CHKRefresco.Checked = False
                CHKGuardar.Checked = False
                CHKColorearUltimaIteracion.Checked = False
                CHKAntiAlias.Checked = False
        End Select
        LocalizationSettings._showTerms = False
    End Sub

    ''' <summary>
    ''' The main window's name for UpdateControlsFromSettings.
    ''' </summary>
    Friend Sub LoadData(ByVal estado As GridState)
        UpdateControlsFromSettings(estado)
    End Sub

    ''' <summary>
    ''' The colour window's name for the last-iteration colour panel.
    ''' </summary>
    Friend ReadOnly Property LastIterationColorPanel As Panel
        Get
            Return PColorUltimaIteracion
        End Get
    End Property

    ''' <summary>
    ''' Unchecks the main window's menu item tied to this window, so the menu matches the closed
    ''' form.
    ''' </summary>
    Private Sub FOpciones_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        My.Forms.MainForm.GetMenuItem15().Checked = False
    End Sub

    ''' <summary>
    ''' Stores Yes or No on the child. If the child is not calculating, Yes re-applies antialiasing
    ''' through ToolsForm and No redraws without it.
    ''' </summary>
    Friend Sub OnAntiAliasToggled(ByVal sender As Object, ByVal e As EventArgs) Handles CHKAntiAlias.CheckedChanged
        If Not LocalizationSettings._showTerms Then
            My.Forms.MainForm.ActiveChild.AntiAlias = CType(IIf(CHKAntiAlias.Checked, RepeatChoice.Yes, RepeatChoice.No), RepeatChoice)
            If Not My.Forms.MainForm.ActiveChild.IsCalculating Then
                If My.Forms.MainForm.ActiveChild.AntiAlias = RepeatChoice.Yes Then
                    My.Forms.ToolsForm.ApplyAntiAlias(Nothing, Nothing)
                Else
                    My.Forms.MainForm.ActiveChild.Redraw(False, False, True, False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' On unchecking, a bifurcation or Buddhabrot child's colour is reset to entry 0 of its kind's
    ''' palette before the flag is stored; other kinds keep their colour.
    ''' </summary>
    Friend Sub OnColorLastIterationToggled(ByVal sender As Object, ByVal e As EventArgs) Handles CHKColorearUltimaIteracion.CheckedChanged
        If Not LocalizationSettings._showTerms Then
            If Not CHKColorearUltimaIteracion.Checked Then
                Dim tipo As FractalKind = My.Forms.MainForm.ActiveChild.Kind
                If FlagsHelper.IsBifurcation(tipo) Then
                    My.Forms.MainForm.ActiveChild.LastIterationColor = ColorPalettes.GetFractalPalette(tipo)(0)
                ElseIf FlagsHelper.IsBuddhabrot(tipo) Then
                    My.Forms.MainForm.ActiveChild.LastIterationColor = ColorPalettes.GetFractalPalette(tipo)(0)
                End If
            End If
            My.Forms.MainForm.ActiveChild.ColorLastIteration = CHKColorearUltimaIteracion.Checked
            If Not My.Forms.MainForm.ActiveChild.IsCalculating Then
                My.Forms.MainForm.ActiveChild.Redraw(False, True, True, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This handler does not test _showTerms, so it also runs when UpdateControlsFromSettings sets
    ''' the box. While a calculation runs with refresh on, it shows the current RenderedImage at
    ''' once.
    ''' </summary>
    Private Sub OnRefreshToggled(ByVal sender As Object, ByVal e As EventArgs) Handles CHKRefresco.CheckedChanged
        My.Forms.MainForm.ActiveChild.AutoRefresh = CHKRefresco.Checked
        If My.Forms.MainForm.ActiveChild.IsCalculating And CHKRefresco.Checked Then
            My.Forms.MainForm.ActiveChild.GetPictureBox().Image = My.Forms.MainForm.ActiveChild.RenderedImage
        End If
    End Sub

    Friend Sub OnSaveToggled(ByVal sender As Object, ByVal e As EventArgs) Handles CHKGuardar.CheckedChanged
        My.Forms.MainForm.ActiveChild.AutoSave = CHKGuardar.Checked
    End Sub

    ''' <summary>
    ''' The colour is copied to ColorForm's panel only when that form is visible and its panel is
    ''' enabled, so the two windows show the same colour.
    ''' </summary>
    Friend Sub OnColorPanelClick(ByVal sender As Object, ByVal e As EventArgs) Handles PColorUltimaIteracion.Click
        If CDColorUltimaIteracion.ShowDialog() = DialogResult.OK Then
            If My.Forms.ColorForm.Visible AndAlso My.Forms.ColorForm.LastIterationColorPanel.Enabled Then
                My.Forms.ColorForm.LastIterationColorPanel.BackColor = CDColorUltimaIteracion.Color
            End If
            ApplyLastIterationColor(CDColorUltimaIteracion.Color)
        End If
    End Sub

    ''' <summary>
    ''' If the box is unchecked, checking it raises CheckedChanged, which runs
    ''' OnColorLastIterationToggled. If it is already checked, no event fires, so the handler is
    ''' called directly. Either way exactly one redraw path runs.
    ''' </summary>
    Friend Sub ApplyLastIterationColor(ByVal color As Color)
        CDColorUltimaIteracion.Color = color
        PColorUltimaIteracion.BackColor = color
        My.Forms.MainForm.ActiveChild.LastIterationColor = color
        If Not CHKColorearUltimaIteracion.Checked Then
            CHKColorearUltimaIteracion.Checked = True
        Else
            OnColorLastIterationToggled(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Raising the flag makes every handler that tests it ignore the changes made while it is up.
    ''' That includes this handler re-entering and the antialias handler, while the child's mode and
    ''' ToolsForm.GridComboBox are set.
    ''' </summary>
    Friend Sub OnGridSelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CBRejillas.SelectedIndexChanged
        If Not LocalizationSettings._showTerms Then
            LocalizationSettings._showTerms = True
            Select Case CBRejillas.SelectedItem
                Case StringDecoder.GetText(-671544495)
                    My.Forms.MainForm.ActiveChild.GridMode = ColorizeMode.Grid2x2
                    My.Forms.ToolsForm.GridComboBox.SelectedItem = StringDecoder.GetText(-671544495)
                Case StringDecoder.GetText(-671544485)
                    My.Forms.MainForm.ActiveChild.GridMode = ColorizeMode.Grid4x4
                    My.Forms.ToolsForm.GridComboBox.SelectedItem = StringDecoder.GetText(-671544485)
                Case StringDecoder.GetText(-671544667)
                    My.Forms.MainForm.ActiveChild.GridMode = ColorizeMode.Grid8x8
                    My.Forms.ToolsForm.GridComboBox.SelectedItem = StringDecoder.GetText(-671544667)
            End Select
            LocalizationSettings._showTerms = False
            ' After the flag is lowered, either checking the box raises its handler or the handler
            ' is called directly. Every grid change therefore ends with antialiasing set to Yes
            ' and, when not calculating, applied.
            If Not CHKAntiAlias.Checked Then
                CHKAntiAlias.Checked = True
            Else
                OnAntiAliasToggled(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub FOpciones_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Icon = LocalizedResources.GetIcon04()
    End Sub

    ''' <summary>
    ''' Passes this window alone to ArrangeMdiChildren with 35, 35 after the user finishes resizing
    ''' it.
    ''' </summary>
    Private Sub FOpciones_ResizeEnd(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ResizeEnd
        Dim principal As MainForm = My.Forms.MainForm
        Dim ventanas(0) As Form
        ventanas(0) = Me
        principal.ArrangeMdiChildren(ventanas, 35, 35)
    End Sub
End Class
