' Sets up a form that runs as a hideable secondary window over the options form. When it loads it
' registers two tab icons, attaches info balloons to a group of labels, widens three horizontal
' scroll bars and places a marker label. When activated it returns keyboard focus to the options
' form's input box. When the user closes it, the form is only hidden, and the options form's
' matching menu item is unchecked. A helper resets every tab but one to the first registered icon.
Partial Friend NotInheritable Class ImageViewerForm
    Inherits Form

#Region " Eventos de la forma "

    Private Sub InitializeControls(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Añado los iconos a la lista de imágenes.
        Me.Icon = LocalizedResources.GetIcon04()
        ' Icons are stored under string keys, and ResetOtherTabImages reuses this first key as the
        ' default image for unselected tabs.
        Me.GetImageList52().Images.Add(StringDecoder.GetText(-671515174), LocalizedResources.GetIcon05())
        Me.GetImageList52().Images.Add(StringDecoder.GetText(-671515182), LocalizedResources.GetIcon06())
        'Inicializo los ToolTip.
        Dim ttMenuInf As New ToolTip
        ' Delays are in milliseconds: a balloon appears after 0.8 s and stays up for 10 s.
        ttMenuInf.InitialDelay = 800
        ttMenuInf.AutoPopDelay = 10000
        ttMenuInf.ReshowDelay = 0
        ttMenuInf.IsBalloon = True
        ttMenuInf.BackColor = Drawing.Color.FromArgb(211, 235, 249)
        ttMenuInf.ToolTipIcon = ToolTipIcon.Info
        ' Every label below gets the same looked-up text, resolved in the primary culture.
        ttMenuInf.ToolTipTitle = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671543660), LocalizationSettings._primaryCulture)
        ttMenuInf.SetToolTip(Me.GetLabel77(), LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671543565), LocalizationSettings._primaryCulture))
        ttMenuInf.SetToolTip(Me.GetLabel79(), LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671543565), LocalizationSettings._primaryCulture))
        ttMenuInf.SetToolTip(Me.GetLabel78(), LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671543565), LocalizationSettings._primaryCulture))
        ttMenuInf.SetToolTip(Me.GetIncrementXDecLabel(), LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671543565), LocalizationSettings._primaryCulture))
        ttMenuInf.SetToolTip(Me.GetIncrementYDecLabel(), LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671543565), LocalizationSettings._primaryCulture))
        ttMenuInf.SetToolTip(Me.GetLabel81(), LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671543565), LocalizationSettings._primaryCulture))
        ttMenuInf.SetToolTip(Me.GetLabel80(), LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671543565), LocalizationSettings._primaryCulture))
        ttMenuInf.SetToolTip(Me.GetLabel83(), LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671543565), LocalizationSettings._primaryCulture))
        ttMenuInf.SetToolTip(Me.GetLabel82(), LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671543565), LocalizationSettings._primaryCulture))
        ttMenuInf.SetToolTip(Me.GetLabel85(), LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671543565), LocalizationSettings._primaryCulture))
        ttMenuInf.SetToolTip(Me.GetLabel84(), LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671543565), LocalizationSettings._primaryCulture))
        ttMenuInf.SetToolTip(Me.GetLabel88(), LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671543565), LocalizationSettings._primaryCulture))
        ttMenuInf.SetToolTip(Me.GetLabel87(), LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671543565), LocalizationSettings._primaryCulture))
        ttMenuInf.SetToolTip(Me.GetLabel86(), LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671543565), LocalizationSettings._primaryCulture))
        ttMenuInf.SetToolTip(Me.GetLabel76(), LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671543565), LocalizationSettings._primaryCulture))

        ' A separate tooltip is used so this check box can have a longer 1 s delay and no icon or
        ' title.
        Dim ttAccion As New ToolTip
        ttAccion.InitialDelay = 1000
        ttAccion.AutoPopDelay = 10000
        ttAccion.ReshowDelay = 0
        ttAccion.IsBalloon = True
        ttAccion.BackColor = Drawing.Color.FromArgb(211, 235, 249)
        ttAccion.SetToolTip(Me.GetCheckBox67(), LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515450), LocalizationSettings._primaryCulture))

        'Actualizo el tamaño de las barras de desplazamiento.
        Me.GetHScrollBar13().Maximum = Me.GetHScrollBar13().Maximum + Me.GetHScrollBar13().LargeChange - 1
        ' Minimum is taken from the original Maximum before Maximum is widened, so the range is
        ' symmetric. Example: Maximum 100 and LargeChange 10 give Minimum -100 and Maximum 109.
        Me.GetHScrollBar73().Minimum = 0 - Me.GetHScrollBar73().Maximum
        Me.GetHScrollBar73().Maximum = Me.GetHScrollBar73().Maximum + Me.GetHScrollBar73().LargeChange - 1

        ' A WinForms scroll bar only reaches Maximum - LargeChange + 1, so adding LargeChange - 1
        ' lets the thumb reach the original maximum.
        Me.GetHScrollBar43().Maximum = Me.GetHScrollBar43().Maximum + Me.GetHScrollBar43().LargeChange - 1
        Me.UpdateScrollRanges()
        ' The marker is shown whenever the bar's value is anything other than 1.
        Me.GetLabel51().Visible = IIf(Not (Me.GetHScrollBar43().Value = 1), True, False)
        ' This places the marker over the top-right corner of the other label, 4 px inside its
        ' right edge and 4 px above its top.
        Me.GetLabel51().Left = Me.GetLabel44().Left + Me.GetLabel44().Width - 4
        Me.GetLabel51().Top = Me.GetLabel44().Top - 4
    End Sub

    ''' <summary>
    ''' Runs on every activation, so focus goes back to the input box whenever the options form's
    ''' box exists.
    ''' </summary>
    Private Sub FocusInputBox(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Not IsNothing(AppHost.GetForms().GetOptionsForm().InputTextBox) Then
            AppHost.GetForms().GetOptionsForm().InputTextBox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Only user-initiated closes are cancelled. Other close reasons, such as application exit,
    ''' still dispose the form.
    ''' </summary>
    Private Sub HideOnUserClose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = Windows.Forms.CloseReason.UserClosing Then
            AppHost.GetForms().GetOptionsForm().GetThumbnailMenuItem().Checked = False
            Me.Visible = False
            e.Cancel = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Every tab except selectedPage is reset to the default icon key, so the caller sets the
    ''' selected tab's image. If selectedPage is Nothing, all tabs are reset.
    ''' </summary>
    Private Sub ResetOtherTabImages(ByVal selectedPage As TabPage)
        For Each pagina As TabPage In Me.GetTabAreas().TabPages
            If Not Object.Equals(pagina, selectedPage) Then
                pagina.ImageKey = StringDecoder.GetText(-671515174)
            End If
        Next
    End Sub

End Class
