''' <summary>
''' Shows a composite picture in PBVisor for the fractal kind chosen as the active tool of the main
''' window's active child, with a tooltip giving that kind's name. RefreshVisor picks two bitmaps
''' for the kind, stacks them vertically on a white canvas and sizes the client area to fit, or
''' empties the viewer for state 4. Each new picture replaces the old one, which is then disposed.
''' Closing the form unchecks GetMenuItem352 on the main window, and finishing a resize asks the
''' main window to rearrange this form.
''' </summary>
Public Class DLGVisorFormulas
    ''' <summary>
    ''' One tooltip instance lives as long as the form, so each refresh replaces its text for
    ''' PBVisor instead of adding another tooltip.
    ''' </summary>
    Dim ToolTipGrafica As New ToolTip()

    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub DLGVisorFormulas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        AppHost.Forms.MainForm.GetMenuItem352.Checked = False
    End Sub
    ''' <summary>
    ''' Only Tipo values 0, 2, 3 and 4 do anything; 1 and any other value leave the current picture
    ''' and tooltip as they are.
    ''' </summary>
    Friend Sub RefreshVisor(ByVal Tipo As GridState)
        Select Case Tipo
            Case 0, 2 To 3
                Icon = LocalizedResources.GetIcon06()
                Dim opc As FractalKind
                Dim img1 As Image = Nothing
                Dim img2 As Image = Nothing
                ' opc is also passed to GetFractalName at the end, so the tooltip names the same
                ' kind the picture was chosen for.
                opc = AppHost.Forms.MainForm.ActiveChild.ActiveTool
                ' Select Case True runs the first case that is True, so IsMandelbrotOrJulia,
                ' IsBurningShip and IsPhoenix win over the IsRootFinding and IsNova pairs below. The kind
                ' must match some case, because img1 and img2 are read after the block.
                Select Case True
                    Case FlagsHelper.IsMandelbrotOrJulia(opc)
                        img1 = LocalizedResources.GetBitmap12()
                        ' A 1x1 bitmap stands in when there is no second image, so the canvas
                        ' gains one pixel of height: a 200x50 img1 gives a 200x51 canvas.
                        img2 = New Bitmap(1, 1)
                    Case FlagsHelper.IsBurningShip(opc)
                        img1 = LocalizedResources.GetBitmap01()
                        img2 = New Bitmap(1, 1)
                    Case FlagsHelper.IsPhoenix(opc)
                        img1 = LocalizedResources.GetBitmap25()
                        img2 = New Bitmap(1, 1)
                    ' And evaluates both calls, but for Boolean results the outcome is the same as
                    ' AndAlso.
                    Case FlagsHelper.IsRootFinding(opc) And FlagsHelper.IsNewtonMethod(opc)
                        img1 = LocalizedResources.GetBitmap08()
                        img2 = LocalizedResources.GetBitmap15()
                    Case FlagsHelper.IsRootFinding(opc) And FlagsHelper.IsHalleyMethod(opc)
                        img1 = LocalizedResources.GetBitmap08()
                        img2 = LocalizedResources.GetBitmap06()
                    Case FlagsHelper.IsRootFinding(opc) And FlagsHelper.IsSecantMethod(opc)
                        img1 = LocalizedResources.GetBitmap08()
                        img2 = LocalizedResources.GetBitmap28()
                    Case FlagsHelper.IsRootFinding(opc) And FlagsHelper.IsHouseholderMethod(opc)
                        img1 = LocalizedResources.GetBitmap08()
                        img2 = LocalizedResources.GetBitmap07()
                    Case FlagsHelper.IsRootFinding(opc) And FlagsHelper.IsSchroderMethod(opc)
                        img1 = LocalizedResources.GetBitmap08()
                        img2 = LocalizedResources.GetBitmap27()
                    Case FlagsHelper.IsRootFinding(opc) And FlagsHelper.IsSteffensenMethod(opc)
                        img1 = LocalizedResources.GetBitmap08()
                        img2 = LocalizedResources.GetBitmap29()
                    Case FlagsHelper.IsNova(opc) And FlagsHelper.IsNewtonMethod(opc)
                        img1 = LocalizedResources.GetBitmap08()
                        img2 = LocalizedResources.GetBitmap18()
                    Case FlagsHelper.IsNova(opc) And FlagsHelper.IsHalleyMethod(opc)
                        img1 = LocalizedResources.GetBitmap08()
                        img2 = LocalizedResources.GetBitmap16()
                    Case FlagsHelper.IsNova(opc) And FlagsHelper.IsHouseholderMethod(opc)
                        img1 = LocalizedResources.GetBitmap08()
                        img2 = LocalizedResources.GetBitmap17()
                    Case FlagsHelper.IsNova(opc) And FlagsHelper.IsSchroderMethod(opc)
                        img1 = LocalizedResources.GetBitmap08()
                        img2 = LocalizedResources.GetBitmap19()
                    Case FlagsHelper.IsBifurcation(opc)
                        ' Within the bifurcation group, only these three kinds get their own
                        ' images; every other bifurcation kind takes the Else branch.
                        If opc = FractalKind.BIFLYAPUNOVL Then
                            img1 = LocalizedResources.GetBitmap09()
                            img2 = LocalizedResources.GetBitmap11()
                        ElseIf opc = FractalKind.BIFLYAPUNOVM Then
                            img1 = LocalizedResources.GetBitmap12()
                            img2 = LocalizedResources.GetBitmap11()
                        ElseIf opc = FractalKind.BIFLOGISTICA Then
                            img1 = LocalizedResources.GetBitmap09()
                            img2 = New Bitmap(1, 1)
                        Else
                            img1 = LocalizedResources.GetBitmap12()
                            img2 = New Bitmap(1, 1)
                        End If
                    Case FlagsHelper.IsBuddhabrot(opc)
                        img1 = LocalizedResources.GetBitmap12()
                        img2 = New Bitmap(1, 1)

                End Select
                ' Width is the wider of the two images and height is their sum, so img1 300x40
                ' over img2 250x60 gives a 300x100 canvas.
                Dim compImagen As New Bitmap(Math.Max(img1.Width, img2.Width), img1.Height + img2.Height)
                Dim compImagenG As Graphics = Graphics.FromImage(compImagen)
                SetClientSizeCore(compImagen.Width, compImagen.Height)
                ' The white fill shows to the right of whichever image is narrower than the
                ' canvas.
                compImagenG.Clear(Color.White)
                compImagenG.DrawImage(img1, 0, 0)
                compImagenG.DrawImage(img2, 0, img1.Height)
                compImagenG.Dispose()
                ' The old image is disposed only after PBVisor holds the new one, so the control
                ' never points at a disposed image.
                Dim imagenAnterior As Image = PBVisor.Image
                PBVisor.Image = compImagen
                If imagenAnterior IsNot Nothing Then imagenAnterior.Dispose()

                ' These settings are reapplied on every refresh; the balloon is light blue, with
                ' RGB 211, 235, 249.
                ToolTipGrafica.InitialDelay = 1000
                ToolTipGrafica.AutoPopDelay = 10000
                ToolTipGrafica.ReshowDelay = 0
                ToolTipGrafica.IsBalloon = True
                ToolTipGrafica.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(249, Byte), Integer))
                ToolTipGrafica.SetToolTip(Me.PBVisor, AppHost.Forms.MainForm.ActiveChild.GetFractalName(opc, False))
            Case 4
                ' State 4 empties the viewer: the picture is detached before it is disposed, and
                ' every tooltip is removed.
                Icon = LocalizedResources.GetIcon05()
                Dim imagenPrevia As Image = PBVisor.Image
                PBVisor.Image = Nothing
                If imagenPrevia IsNot Nothing Then imagenPrevia.Dispose()
                ToolTipGrafica.RemoveAll()
        End Select

    End Sub
    ''' <summary>
    ''' The main window's name for RefreshVisor.
    ''' </summary>
    Friend Sub LoadData(ByVal Tipo As GridState)
        ' Tipo is passed through unchanged, so both entry points behave the same.
        RefreshVisor(Tipo)
    End Sub
    Private Sub DLGVisorFormulas_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        ' The form is passed as a one-element array together with the values 35 and 35.
        AppHost.Forms.MainForm.ArrangeMdiChildren(New Form() {Me}, 35, 35)
    End Sub
End Class
