Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents newMandelbrotItem As ToolStripMenuItem
End Class
