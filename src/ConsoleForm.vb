''' <summary>
''' The console window named in the Window menu. AllowInBatch lets the Calculation menu act on a
''' window that renders in batch mode.
''' </summary>
Friend NotInheritable Class ConsoleForm
    Inherits Form

    Friend AllowInBatch As Boolean
End Class
