' The program's windows share My.Forms and one UI thread: test classes run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module TestWindows
    ''' <summary>
    ''' The main window as the program starts it: Show runs its Load, which opens the first fractal.
    ''' </summary>
    Friend Function StartMainWindow() As MainForm
        Dim main As MainForm = AppHost.Forms.MainForm
        main.Show()
        Application.DoEvents()
        Return main
    End Function
End Module
