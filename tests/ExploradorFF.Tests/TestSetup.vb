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

    ''' <summary>
    ''' Raises a mouse event (OnMouseDown, OnMouseMove, OnMouseUp) on a control, as the pointer does.
    ''' </summary>
    Friend Sub Raise(ByVal target As Control, ByVal name As String, ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer)
        GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, New Object() {New MouseEventArgs(button, 1, x, y, 0)})
    End Sub

    Friend Function Differs(ByVal before As Bitmap, ByVal after As Bitmap) As Boolean
        For x As Integer = 0 To before.Width - 1 Step 2
            For y As Integer = 0 To before.Height - 1 Step 2
                If before.GetPixel(x, y) <> after.GetPixel(x, y) Then Return True
            Next
        Next
        Return False
    End Function
End Module
