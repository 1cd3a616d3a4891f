''' <summary>
''' The program's own message box: an image beside the text and the buttons of its kind. The
''' question kinds show modally from the constructor and leave the answer in DialogResult (Retry
''' stands for yes to all, Ignore for no to all, Abort for cancel or discard); INFORMACION shows
''' modally and closes by itself after the given seconds (0 waits for the button); ACTIVIDAD shows
''' modelessly and is closed by its caller when the work is done.
''' </summary>
Friend NotInheritable Class MessageDialog2
    Inherits Form

    Friend Enum MessageKind
        INFORMACION
        ACTIVIDAD
        SI_NO
        Yes_No = SI_NO
        SI_NO_GRANDE
        SI_NO_DESCARTAR
        SI_NO_SITODO_CANCELAR
        SI_NO_SITODO_NOTODO_CANCELAR
    End Enum

    Private WithEvents _closeTimer As Timer

    Friend Sub New(ByVal kind As MessageKind, ByVal text As String, ByVal image As Image, ByVal title As String, ByVal seconds As Integer)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        TopMost = True
        Me.Text = IIf(title = String.Empty, My.Application.Info.ProductName, title)
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink

        Dim layout As New TableLayoutPanel With {.AutoSize = True, .ColumnCount = 2, .RowCount = 2, .Padding = New Padding(10)}
        Dim picture As New PictureBox With {.Image = image, .SizeMode = PictureBoxSizeMode.AutoSize}
        Dim message As New Label With {.Text = text, .AutoSize = True, .MaximumSize = New Size(420, 0), .Margin = New Padding(10, 10, 3, 10)}
        Dim buttons As New FlowLayoutPanel With {.AutoSize = True, .FlowDirection = FlowDirection.RightToLeft, .Dock = DockStyle.Fill}
        layout.Controls.Add(picture, 0, 0)
        layout.Controls.Add(message, 1, 0)
        layout.Controls.Add(buttons, 0, 1)
        layout.SetColumnSpan(buttons, 2)
        Controls.Add(layout)

        ' The buttons are added right to left, so the last one added stands first.
        Select Case kind
            Case MessageKind.INFORMACION
                AcceptButton = AddButton(buttons, "Aceptar", DialogResult.OK)
            Case MessageKind.SI_NO, MessageKind.SI_NO_GRANDE
                CancelButton = AddButton(buttons, "No", DialogResult.No)
                AcceptButton = AddButton(buttons, "Sí", DialogResult.Yes)
            Case MessageKind.SI_NO_DESCARTAR
                AddButton(buttons, "Descartar", DialogResult.Abort)
                CancelButton = AddButton(buttons, "No", DialogResult.No)
                AcceptButton = AddButton(buttons, "Sí", DialogResult.Yes)
            Case MessageKind.SI_NO_SITODO_CANCELAR
                CancelButton = AddButton(buttons, "Cancelar", DialogResult.Abort)
                AddButton(buttons, "Sí a todo", DialogResult.Retry)
                AddButton(buttons, "No", DialogResult.No)
                AcceptButton = AddButton(buttons, "Sí", DialogResult.Yes)
            Case MessageKind.SI_NO_SITODO_NOTODO_CANCELAR
                CancelButton = AddButton(buttons, "Cancelar", DialogResult.Abort)
                AddButton(buttons, "No a todo", DialogResult.Ignore)
                AddButton(buttons, "Sí a todo", DialogResult.Retry)
                AddButton(buttons, "No", DialogResult.No)
                AcceptButton = AddButton(buttons, "Sí", DialogResult.Yes)
        End Select

        If kind = MessageKind.ACTIVIDAD Then
            ControlBox = False
            Show()
            Refresh()
        Else
            If kind = MessageKind.INFORMACION AndAlso seconds > 0 Then
                _closeTimer = New Timer With {.Interval = seconds * 1000}
                _closeTimer.Start()
            End If
            ShowDialog()
        End If
    End Sub

    Private Function AddButton(ByVal panel As FlowLayoutPanel, ByVal text As String, ByVal result As DialogResult) As Button
        Dim button As New Button With {.Text = text, .DialogResult = result, .AutoSize = True}
        panel.Controls.Add(button)
        Return button
    End Function

    Private Sub CloseAfterTime(ByVal sender As Object, ByVal e As EventArgs) Handles _closeTimer.Tick
        _closeTimer.Stop()
        DialogResult = DialogResult.OK
    End Sub
End Class
