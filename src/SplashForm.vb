' Splash window that a timer refreshes. Other code writes StatusText, ProgressValue and IsHidden,
' directly or through ProgressText and ProgressPercent, and each Tick copies them to the window's
' visibility, progress bar and status label. Three Load handlers run: one warns when the program
' starts from a removable or CD drive and then starts the timer, one sets the icon, and one shows
' the product name and version and sizes the client area to the background image.
Imports System.Globalization
Imports System.IO
Imports System.IO.DriveInfo

Partial Friend NotInheritable Class SplashForm
    Inherits Form

    Friend StatusText As String
    Friend ProgressValue As Integer
    Friend IsHidden As Boolean

    ' The names under which the recovery of hibernated renders writes the same two fields.
    Friend Property ProgressText As String
        Get
            Return StatusText
        End Get
        Set(ByVal value As String)
            StatusText = value
        End Set
    End Property
    Friend Property ProgressPercent As Integer
        Get
            Return ProgressValue
        End Get
        Set(ByVal value As Integer)
            ProgressValue = value
        End Set
    End Property

    Private ci As CultureInfo

    Private Sub cargarInformacion(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' DriveInfo accepts only a drive letter or root. A network (UNC) startup path raises
        ' ArgumentException here; it is caught so the timer still starts.
        Try
            Dim Infodis = New DriveInfo(Application.StartupPath)

            If Infodis.DriveType = System.IO.DriveType.Removable Then
                Dim s As New MessageDialog2(MessageDialog2.MessageKind.INFORMACION, LocalizationSettings.Resources.GetString("Info 4", ci), _
                                       SystemIcons.Information.ToBitmap, String.Empty, 3)
            ElseIf Infodis.DriveType = System.IO.DriveType.CDRom Then
                Dim s As New MessageDialog2(MessageDialog2.MessageKind.INFORMACION, LocalizationSettings.Resources.GetString("Info 3", ci), _
                                       SystemIcons.Information.ToBitmap, String.Empty, 3)
            End If
        Catch ex As ArgumentException
        End Try
        ' The timer starts only here, after the drive check, so Tick updates begin from this Load
        ' handler.
        Temporizador.Start()
    End Sub

    Private Sub CargarIcono(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Icon = LocalizedResources.GetIcon01
    End Sub

    Private Sub DshOnResize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim item As String = My.Application.Info.ProductName & ": " & _
                             String.Format(CultureInfo.InvariantCulture, "Versión {0}.{1}", _
                                           My.Application.Info.Version.Major, _
                                           My.Application.Info.Version.Minor)
        LBLNombre.Text = item
        ' The client area takes the exact pixel size of the background image.
        SetClientSizeCore(BackgroundImage.Width, BackgroundImage.Height)
    End Sub

    Private Sub Temporizador_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Temporizador.Tick
        Me.Visible = Not IsHidden
        ' ProgressValue must lie between the bar's Minimum and Maximum, or setting Value throws
        ' ArgumentOutOfRangeException.
        PBPorcentajeCarga.Value = ProgressValue
        LBLEstado.Text = StatusText
    End Sub
End Class
