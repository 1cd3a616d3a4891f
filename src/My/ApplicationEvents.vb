Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' One copy runs per user (IsSingleInstance): a second start hands its command line to the
        ''' running main window, which takes it as its own start does.
        ''' </summary>
        Friend Sub OnNextInstance(ByVal sender As Object, ByVal e As ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            AppHost.Forms.MainForm.OpenCommandLine(Join(e.CommandLine.ToArray()))
        End Sub
    End Class
End Namespace
