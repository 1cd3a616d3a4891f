Partial Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These fields are WithEvents so that Handles clauses in other parts of MainForm can bind to
    ''' them. Assigning a new item to a field moves those handlers to the new object, and setting it
    ''' to Nothing detaches them. Renaming a field breaks every Handles clause that names it, and
    ''' the error shows at compile time.
    ''' Friend access lets any code in the assembly reach these menu items, not just MainForm
    ''' itself.
    ''' </summary>
    Friend WithEvents configurationOptionItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents applyOrbitTrapAlternateItem As System.Windows.Forms.ToolStripMenuItem
End Class
