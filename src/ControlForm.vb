''' <summary>
''' The point-recording controls the File menu follows: the title of the current chapter (shown
''' after the menu's chapter item), whether points may be saved, and the auto-refresh option the
''' Options menu's check item mirrors.
''' </summary>
Friend NotInheritable Class ControlForm
    Inherits Form

    Friend TitleLabel As New Label
    Friend SaveButton As New Button
    Friend AutoRefreshMenuItem As New ToolStripMenuItem With {.CheckOnClick = True, .Checked = True}

    Public Sub New()
        TitleLabel.Dock = DockStyle.Top
        SaveButton.Dock = DockStyle.Bottom
        Controls.Add(TitleLabel)
        Controls.Add(SaveButton)
    End Sub
End Class
