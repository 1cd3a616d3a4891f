Imports System.IO
Imports System.Collections.ObjectModel
Imports Microsoft.VisualBasic.ApplicationServices

''' <summary>
''' Parameter packages (export, import, damaged ones, a second start's command line), the point
''' library and startup line across a restart of the main window, and imported sample images.
''' </summary>
Public Class PackagesAndStartTests

    ''' <summary>
    ''' Runs a job while a timer answers its modal windows: a file dialog gets the file name and is
    ''' accepted, any other modal window (a message) is closed. Returns how many messages closed.
    ''' </summary>
    Private Shared Function Answering(ByVal fileName As String, ByVal job As Action) As Integer
        Dim messages As Integer = 0
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
                                       Dim names As ComboBox() = Descendants(box).OfType(Of ComboBox)().Where(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).ToArray()
                                       If names.Length > 0 AndAlso Not IsNothing(box.AcceptButton) Then
                                           names(0).Text = fileName
                                           box.AcceptButton.PerformClick()
                                       Else
                                           messages += 1
                                           box.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            job()
        Finally
            timer.Stop()
        End Try
        Return messages
    End Function

    Private Shared Function Descendants(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) (New Control() {c}).Concat(Descendants(c)))
    End Function

    Private Shared Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    <Fact>
    Public Sub FullExportOfABuiltInPaletteImportsBack()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim exported As FractalForm = main.NewFractal(FractalKind.JULIA2)
            exported.MaxIterations = 123
            Dim package As String = Path.Combine(NewFolder(), "full.ff5")
            Dim export As ParametersExportForm = AppHost.Forms.ParametersExportForm
            export.Show()
            export.RBCompleto.Checked = True
            Assert.Equal(0, Answering(package, Sub() export.BTNExportar.PerformClick()))
            export.Close()
            Assert.True(File.Exists(package))
            Assert.False(Directory.Exists(AppPaths.ResourceIconDirectory))
            Dim import As ImportForm = AppHost.Forms.ImportForm
            Assert.Equal(0, Answering(package, Sub() import.OnImportRequested(New String() {package}, Nothing)))
            Assert.NotSame(exported, main.ActiveChild)
            Assert.Equal(FractalKind.JULIA2, main.ActiveChild.ActiveTool)
            Assert.Equal(123, main.ActiveChild.MaxIterations)
        Finally
            main.Close()
        End Try
    End Sub
End Class
