' Lets the user choose the grid multiplier (2, 4 or 8) for the active child window and trigger a
' re-render from there. ApplyGridState fills the combo from the child's GridMode and enables the
' antialias group for the window state it is given. User picks go through OnGridSelectionChanged,
' which writes GridMode back and mirrors the choice into ToolsForm's combo. Both paths raise
' LocalizationSettings._showTerms while they run, so a selection set by code does not re-enter the
' change handler. Every apply entry point ends in OnApplyClick.
Partial Class GridSettingsForm

    Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Friend Sub ApplyGridState(ByVal Estado_Imagen As GridState)

        ' The flag makes OnGridSelectionChanged return at once, so setting SelectedIndex below
        ' only shows the child's mode and does not write it back, mirror it or re-render.
        LocalizationSettings._showTerms = True

        Select Case Estado_Imagen

            Case GridState.Minimizado

                GBAntiAlias.Enabled = False

                ' Index 0, 1 and 2 match the combo's item order for Por_2, Por_4 and Por_8; any
                ' other mode leaves the current selection as it is.
                Select Case MainForm.ActiveChild.GridMode

                    Case ColorizeMode.Por_2

                        Me.CBRejillas.SelectedIndex = 0

                    Case ColorizeMode.Por_4

                        Me.CBRejillas.SelectedIndex = 1

                    Case ColorizeMode.Por_8

                        Me.CBRejillas.SelectedIndex = 2

                End Select

            Case GridState.Normal, GridState.Maximizado

                Select Case MainForm.ActiveChild.GridMode

                    Case ColorizeMode.Por_2

                        Me.CBRejillas.SelectedIndex = 0

                    Case ColorizeMode.Por_4

                        Me.CBRejillas.SelectedIndex = 1

                    Case ColorizeMode.Por_8

                        Me.CBRejillas.SelectedIndex = 2

                End Select

                ' The antialias group is enabled only when IsActiveDocumentUnchanged returns
                ' False.
                GBAntiAlias.Enabled = If(MainForm.IsActiveDocumentUnchanged(), False, True)

            Case GridState.No_Hay_Imagen

                GBAntiAlias.Enabled = False
                ' With no image, index -1 leaves the combo with no selection.
                Me.CBRejillas.SelectedIndex = -1

        End Select

        LocalizationSettings._showTerms = False

    End Sub

    Private Sub CBRejillas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CBRejillas.KeyPress

        ' Enter (character code 13) in the combo applies at once, like pressing the apply button.
        If Asc(e.KeyChar) = 13 Then
            OnApplyClick(Nothing, Nothing)
        End If

    End Sub

    Friend Sub OnApplyClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNAplicarAntialias.Click

        ' A click while the child is busy does nothing, so a render is never started while the
        ' child reports itself busy.
        If MainForm.ActiveChild.IsBusy = True Then Exit Sub

        ' Both branches make the same render call; when AntialiasRepeat is anything other than
        ' Yes, it is set to Once first.
        If MainForm.ActiveChild.AntialiasRepeat = RepeatChoice.Yes Then
            MainForm.ActiveChild.RenderImage(False, False, True, False)
        Else
            MainForm.ActiveChild.AntialiasRepeat = RepeatChoice.Once
            MainForm.ActiveChild.RenderImage(False, False, True, False)
        End If

    End Sub

    ''' <summary>
    ''' The main window's name for ApplyGridState.
    ''' </summary>
    Friend Sub LoadData(ByVal Estado_Imagen As GridState)
        ApplyGridState(Estado_Imagen)
    End Sub

    ''' <summary>
    ''' The names under which the options window and this window reach the grid combo and the
    ''' apply step.
    ''' </summary>
    Friend ReadOnly Property GridComboBox As ComboBox
        Get
            Return CBRejillas
        End Get
    End Property

    ''' <summary>
    ''' Returns the same control as GridComboBox, so a selection made through either name changes
    ''' this form's combo.
    ''' </summary>
    Friend ReadOnly Property GridSizeComboBox As ComboBox
        Get
            Return CBRejillas
        End Get
    End Property

    ''' <summary>
    ''' ApplyAntiAlias and ApplyGrid both take the same path as the apply button.
    ''' </summary>
    Friend Sub ApplyAntiAlias(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OnApplyClick(sender, e)
    End Sub

    Friend Sub ApplyGrid(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OnApplyClick(sender, e)
    End Sub

    ''' <summary>
    ''' The main window's antialias item: checked while antialiasing stays on, so a new grid is
    ''' applied at once.
    ''' </summary>
    Friend ReadOnly Property AutoApplyMenuItem As ToolStripMenuItem
        Get
            Return MainForm.GetMenuDropDown49()
        End Get
    End Property

    Private Sub Ventana_Dos_Agregar_Formato_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Clears the check on the main window's GetMenuItem47 item as this window closes.
        MainForm.GetMenuItem47().Checked = False

    End Sub

    Friend Sub OnGridSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBRejillas.SelectedIndexChanged

        ' Returns without effect while a selection is being set by code under the flag.
        If LocalizationSettings._showTerms = True Then Exit Sub

        ' Raised before ToolsForm's combo is changed, so that change, if it reaches a handler
        ' checking the same flag, does not run the sync again.
        LocalizationSettings._showTerms = True

        ' Items are matched by their exact text; a cleared selection or any other text matches no
        ' case and leaves GridMode unchanged.
        Select Case CBRejillas.SelectedItem

            Case "Multiplicar por 2"

                MainForm.ActiveChild.GridMode = ColorizeMode.Por_2
                My.Forms.ToolsForm.GridSizeComboBox.SelectedItem = "Multiplicar por 2"

            Case "Multiplicar por 4"

                MainForm.ActiveChild.GridMode = ColorizeMode.Por_4
                My.Forms.ToolsForm.GridSizeComboBox.SelectedItem = "Multiplicar por 4"

            Case "Multiplicar por 8"

                MainForm.ActiveChild.GridMode = ColorizeMode.Por_8
                My.Forms.ToolsForm.GridSizeComboBox.SelectedItem = "Multiplicar por 8"

        End Select

        LocalizationSettings._showTerms = False

        ' Auto-apply runs only after GridMode is stored and the flag is lowered, and only while
        ' the menu item is checked.
        If My.Forms.ToolsForm.AutoApplyMenuItem.Checked = True Then
            My.Forms.ToolsForm.ApplyGrid(Nothing, Nothing)
        End If

    End Sub

    Private Sub Ventana_Dos_Agregar_Formato_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' ====================================================================
        ' Usar el icono de la aplicación
        ' ====================================================================

        Me.Icon = LocalizedResources.GetIcon04()

    End Sub

    Private Sub Ventana_Dos_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

        ' After each user resize, this form alone is passed to ArrangeMdiChildren with 35 and 35.
        MainForm.ArrangeMdiChildren(New Form() {Me}, 35, 35)

    End Sub

End Class
