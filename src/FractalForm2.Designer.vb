<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class FractalForm2
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FractalForm2))
        Me.GBConfiguracion = New System.Windows.Forms.GroupBox
        Me.LBLCentro = New System.Windows.Forms.Label
        Me.TXTCoordenadaCentralY = New System.Windows.Forms.TextBox
        Me.TXTCoordenadaCentralX = New System.Windows.Forms.TextBox
        Me.LBLExponente = New System.Windows.Forms.Label
        Me.TXTExponenteDeZ = New System.Windows.Forms.TextBox
        Me.LBLIteraciones = New System.Windows.Forms.Label
        Me.TXTIteraciones = New System.Windows.Forms.TextBox
        Me.TCFractales = New System.Windows.Forms.TabControl
        Me.TPMandelbrot = New System.Windows.Forms.TabPage
        Me.LBLI10 = New System.Windows.Forms.Label
        Me.TXTZImaginariaMandelbrot = New System.Windows.Forms.TextBox
        Me.TXTZRealMandelbrot = New System.Windows.Forms.TextBox
        Me.LBLZInicialMandelbrot = New System.Windows.Forms.Label
        Me.CHKInvertirMandelbrot = New System.Windows.Forms.CheckBox
        Me.LBLI01 = New System.Windows.Forms.Label
        Me.TXTCImaginariaMandelbrot = New System.Windows.Forms.TextBox
        Me.TXTCRealMandelbrot = New System.Windows.Forms.TextBox
        Me.CHKJuliaSet = New System.Windows.Forms.CheckBox
        Me.TPPhoenix = New System.Windows.Forms.TabPage
        Me.LBLI11 = New System.Windows.Forms.Label
        Me.TXTZImaginariaPhoenix = New System.Windows.Forms.TextBox
        Me.TXTZRealPhoenix = New System.Windows.Forms.TextBox
        Me.LBLZInicialPhoenix = New System.Windows.Forms.Label
        Me.CHKInvertirPhoenix = New System.Windows.Forms.CheckBox
        Me.TXTDImaginariaPhoenix = New System.Windows.Forms.TextBox
        Me.TXTDRealPhoenix = New System.Windows.Forms.TextBox
        Me.LBLDistorsion = New System.Windows.Forms.Label
        Me.LBLI03 = New System.Windows.Forms.Label
        Me.LBLI02 = New System.Windows.Forms.Label
        Me.TXTCImaginariaPhoenix = New System.Windows.Forms.TextBox
        Me.TXTCRealPhoenix = New System.Windows.Forms.TextBox
        Me.CHKJuliaPhoenix = New System.Windows.Forms.CheckBox
        Me.TPBurningShip = New System.Windows.Forms.TabPage
        Me.LBLI12 = New System.Windows.Forms.Label
        Me.TXTZImaginariaBShip = New System.Windows.Forms.TextBox
        Me.TXTZRealBShip = New System.Windows.Forms.TextBox
        Me.LBLZInicialBShip = New System.Windows.Forms.Label
        Me.CHKInvertirBShip = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TXTCImaginariaBShip = New System.Windows.Forms.TextBox
        Me.TXTCRealBShip = New System.Windows.Forms.TextBox
        Me.CHKJuliaBShip = New System.Windows.Forms.CheckBox
        Me.TPIRF = New System.Windows.Forms.TabPage
        Me.CHKInvertirIRF = New System.Windows.Forms.CheckBox
        Me.RBIRFSteffensen = New System.Windows.Forms.RadioButton
        Me.RBIRFHouseholder = New System.Windows.Forms.RadioButton
        Me.RBIRFSchroder = New System.Windows.Forms.RadioButton
        Me.RBIRFSecante = New System.Windows.Forms.RadioButton
        Me.RBIRFHalley = New System.Windows.Forms.RadioButton
        Me.RBIRFNewton = New System.Windows.Forms.RadioButton
        Me.LBLI08 = New System.Windows.Forms.Label
        Me.TXTRImaginariaIRF = New System.Windows.Forms.TextBox
        Me.TXTRRealIRF = New System.Windows.Forms.TextBox
        Me.LBLRelajacion02 = New System.Windows.Forms.Label
        Me.TPNova = New System.Windows.Forms.TabPage
        Me.CBMetodoIRF = New System.Windows.Forms.ComboBox
        Me.CHKInvertirNova = New System.Windows.Forms.CheckBox
        Me.LBLI07 = New System.Windows.Forms.Label
        Me.LBLMetodoIRF = New System.Windows.Forms.Label
        Me.TXTRImaginariaNova = New System.Windows.Forms.TextBox
        Me.TXTRRealNova = New System.Windows.Forms.TextBox
        Me.LBLRelajacion01 = New System.Windows.Forms.Label
        Me.LBLI05 = New System.Windows.Forms.Label
        Me.TXTZImaginariaNova = New System.Windows.Forms.TextBox
        Me.TXTZRealNova = New System.Windows.Forms.TextBox
        Me.LBLZInicialNova = New System.Windows.Forms.Label
        Me.LBLI04 = New System.Windows.Forms.Label
        Me.TXTCImaginariaNova = New System.Windows.Forms.TextBox
        Me.TXTCRealNova = New System.Windows.Forms.TextBox
        Me.CHKJuliaNova = New System.Windows.Forms.CheckBox
        Me.TPBifurcacion = New System.Windows.Forms.TabPage
        Me.PLyapunov = New System.Windows.Forms.Panel
        Me.LBLXInicial = New System.Windows.Forms.Label
        Me.LBLSecuenciaLyapunov = New System.Windows.Forms.Label
        Me.TXTXInicial = New System.Windows.Forms.TextBox
        Me.BTNAplicarLyapunov = New System.Windows.Forms.Button
        Me.SecuenciaLyapunovCHK15 = New System.Windows.Forms.CheckBox
        Me.SecuenciaLyapunovCHK14 = New System.Windows.Forms.CheckBox
        Me.SecuenciaLyapunovCHK13 = New System.Windows.Forms.CheckBox
        Me.SecuenciaLyapunovCHK12 = New System.Windows.Forms.CheckBox
        Me.SecuenciaLyapunovCHK11 = New System.Windows.Forms.CheckBox
        Me.SecuenciaLyapunovCHK10 = New System.Windows.Forms.CheckBox
        Me.SecuenciaLyapunovCHK09 = New System.Windows.Forms.CheckBox
        Me.SecuenciaLyapunovCHK08 = New System.Windows.Forms.CheckBox
        Me.SecuenciaLyapunovCHK07 = New System.Windows.Forms.CheckBox
        Me.SecuenciaLyapunovCHK06 = New System.Windows.Forms.CheckBox
        Me.SecuenciaLyapunovCHK05 = New System.Windows.Forms.CheckBox
        Me.SecuenciaLyapunovCHK04 = New System.Windows.Forms.CheckBox
        Me.SecuenciaLyapunovCHK03 = New System.Windows.Forms.CheckBox
        Me.SecuenciaLyapunovCHK02 = New System.Windows.Forms.CheckBox
        Me.SecuenciaLyapunovCHK01 = New System.Windows.Forms.CheckBox
        Me.SecuenciaLyapunovCHK00 = New System.Windows.Forms.CheckBox
        Me.TBLongitudSecuenciaLyapunov = New System.Windows.Forms.TrackBar
        Me.CHKLyapunov = New System.Windows.Forms.CheckBox
        Me.RBBIFLogistica = New System.Windows.Forms.RadioButton
        Me.RBBIFMandelbrot = New System.Windows.Forms.RadioButton
        Me.TPBuddhabrot = New System.Windows.Forms.TabPage
        Me.CHKInvertirBuddhabrot = New System.Windows.Forms.CheckBox
        Me.GBConfiguracion.SuspendLayout()
        Me.TCFractales.SuspendLayout()
        Me.TPMandelbrot.SuspendLayout()
        Me.TPPhoenix.SuspendLayout()
        Me.TPBurningShip.SuspendLayout()
        Me.TPIRF.SuspendLayout()
        Me.TPNova.SuspendLayout()
        Me.TPBifurcacion.SuspendLayout()
        Me.PLyapunov.SuspendLayout()
        CType(Me.TBLongitudSecuenciaLyapunov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TPBuddhabrot.SuspendLayout()
        Me.SuspendLayout()
        '
        'GBConfiguracion
        '
        Me.GBConfiguracion.Controls.Add(Me.LBLCentro)
        Me.GBConfiguracion.Controls.Add(Me.TXTCoordenadaCentralY)
        Me.GBConfiguracion.Controls.Add(Me.TXTCoordenadaCentralX)
        Me.GBConfiguracion.Controls.Add(Me.LBLExponente)
        Me.GBConfiguracion.Controls.Add(Me.TXTExponenteDeZ)
        Me.GBConfiguracion.Controls.Add(Me.LBLIteraciones)
        Me.GBConfiguracion.Controls.Add(Me.TXTIteraciones)
        resources.ApplyResources(Me.GBConfiguracion, "GBConfiguracion")
        Me.GBConfiguracion.Name = "GBConfiguracion"
        Me.GBConfiguracion.TabStop = False
        '
        'LBLCentro
        '
        resources.ApplyResources(Me.LBLCentro, "LBLCentro")
        Me.LBLCentro.Name = "LBLCentro"
        '
        'TXTCoordenadaCentralY
        '
        resources.ApplyResources(Me.TXTCoordenadaCentralY, "TXTCoordenadaCentralY")
        Me.TXTCoordenadaCentralY.Name = "TXTCoordenadaCentralY"
        '
        'TXTCoordenadaCentralX
        '
        resources.ApplyResources(Me.TXTCoordenadaCentralX, "TXTCoordenadaCentralX")
        Me.TXTCoordenadaCentralX.Name = "TXTCoordenadaCentralX"
        '
        'LBLExponente
        '
        resources.ApplyResources(Me.LBLExponente, "LBLExponente")
        Me.LBLExponente.Name = "LBLExponente"
        '
        'TXTExponenteDeZ
        '
        resources.ApplyResources(Me.TXTExponenteDeZ, "TXTExponenteDeZ")
        Me.TXTExponenteDeZ.Name = "TXTExponenteDeZ"
        '
        'LBLIteraciones
        '
        resources.ApplyResources(Me.LBLIteraciones, "LBLIteraciones")
        Me.LBLIteraciones.Name = "LBLIteraciones"
        '
        'TXTIteraciones
        '
        resources.ApplyResources(Me.TXTIteraciones, "TXTIteraciones")
        Me.TXTIteraciones.Name = "TXTIteraciones"
        '
        'TCFractales
        '
        Me.TCFractales.Controls.Add(Me.TPMandelbrot)
        Me.TCFractales.Controls.Add(Me.TPPhoenix)
        Me.TCFractales.Controls.Add(Me.TPBurningShip)
        Me.TCFractales.Controls.Add(Me.TPIRF)
        Me.TCFractales.Controls.Add(Me.TPNova)
        Me.TCFractales.Controls.Add(Me.TPBifurcacion)
        Me.TCFractales.Controls.Add(Me.TPBuddhabrot)
        resources.ApplyResources(Me.TCFractales, "TCFractales")
        Me.TCFractales.Name = "TCFractales"
        Me.TCFractales.SelectedIndex = 0
        '
        'TPMandelbrot
        '
        Me.TPMandelbrot.Controls.Add(Me.LBLI10)
        Me.TPMandelbrot.Controls.Add(Me.TXTZImaginariaMandelbrot)
        Me.TPMandelbrot.Controls.Add(Me.TXTZRealMandelbrot)
        Me.TPMandelbrot.Controls.Add(Me.LBLZInicialMandelbrot)
        Me.TPMandelbrot.Controls.Add(Me.CHKInvertirMandelbrot)
        Me.TPMandelbrot.Controls.Add(Me.LBLI01)
        Me.TPMandelbrot.Controls.Add(Me.TXTCImaginariaMandelbrot)
        Me.TPMandelbrot.Controls.Add(Me.TXTCRealMandelbrot)
        Me.TPMandelbrot.Controls.Add(Me.CHKJuliaSet)
        resources.ApplyResources(Me.TPMandelbrot, "TPMandelbrot")
        Me.TPMandelbrot.Name = "TPMandelbrot"
        Me.TPMandelbrot.UseVisualStyleBackColor = True
        '
        'LBLI10
        '
        resources.ApplyResources(Me.LBLI10, "LBLI10")
        Me.LBLI10.Name = "LBLI10"
        '
        'TXTZImaginariaMandelbrot
        '
        resources.ApplyResources(Me.TXTZImaginariaMandelbrot, "TXTZImaginariaMandelbrot")
        Me.TXTZImaginariaMandelbrot.Name = "TXTZImaginariaMandelbrot"
        '
        'TXTZRealMandelbrot
        '
        resources.ApplyResources(Me.TXTZRealMandelbrot, "TXTZRealMandelbrot")
        Me.TXTZRealMandelbrot.Name = "TXTZRealMandelbrot"
        '
        'LBLZInicialMandelbrot
        '
        resources.ApplyResources(Me.LBLZInicialMandelbrot, "LBLZInicialMandelbrot")
        Me.LBLZInicialMandelbrot.Name = "LBLZInicialMandelbrot"
        '
        'CHKInvertirMandelbrot
        '
        resources.ApplyResources(Me.CHKInvertirMandelbrot, "CHKInvertirMandelbrot")
        Me.CHKInvertirMandelbrot.Name = "CHKInvertirMandelbrot"
        Me.CHKInvertirMandelbrot.UseVisualStyleBackColor = True
        '
        'LBLI01
        '
        resources.ApplyResources(Me.LBLI01, "LBLI01")
        Me.LBLI01.Name = "LBLI01"
        '
        'TXTCImaginariaMandelbrot
        '
        resources.ApplyResources(Me.TXTCImaginariaMandelbrot, "TXTCImaginariaMandelbrot")
        Me.TXTCImaginariaMandelbrot.Name = "TXTCImaginariaMandelbrot"
        '
        'TXTCRealMandelbrot
        '
        resources.ApplyResources(Me.TXTCRealMandelbrot, "TXTCRealMandelbrot")
        Me.TXTCRealMandelbrot.Name = "TXTCRealMandelbrot"
        '
        'CHKJuliaSet
        '
        resources.ApplyResources(Me.CHKJuliaSet, "CHKJuliaSet")
        Me.CHKJuliaSet.Name = "CHKJuliaSet"
        Me.CHKJuliaSet.UseVisualStyleBackColor = True
        '
        'TPPhoenix
        '
        Me.TPPhoenix.Controls.Add(Me.LBLI11)
        Me.TPPhoenix.Controls.Add(Me.TXTZImaginariaPhoenix)
        Me.TPPhoenix.Controls.Add(Me.TXTZRealPhoenix)
        Me.TPPhoenix.Controls.Add(Me.LBLZInicialPhoenix)
        Me.TPPhoenix.Controls.Add(Me.CHKInvertirPhoenix)
        Me.TPPhoenix.Controls.Add(Me.TXTDImaginariaPhoenix)
        Me.TPPhoenix.Controls.Add(Me.TXTDRealPhoenix)
        Me.TPPhoenix.Controls.Add(Me.LBLDistorsion)
        Me.TPPhoenix.Controls.Add(Me.LBLI03)
        Me.TPPhoenix.Controls.Add(Me.LBLI02)
        Me.TPPhoenix.Controls.Add(Me.TXTCImaginariaPhoenix)
        Me.TPPhoenix.Controls.Add(Me.TXTCRealPhoenix)
        Me.TPPhoenix.Controls.Add(Me.CHKJuliaPhoenix)
        resources.ApplyResources(Me.TPPhoenix, "TPPhoenix")
        Me.TPPhoenix.Name = "TPPhoenix"
        Me.TPPhoenix.UseVisualStyleBackColor = True
        '
        'LBLI11
        '
        resources.ApplyResources(Me.LBLI11, "LBLI11")
        Me.LBLI11.Name = "LBLI11"
        '
        'TXTZImaginariaPhoenix
        '
        resources.ApplyResources(Me.TXTZImaginariaPhoenix, "TXTZImaginariaPhoenix")
        Me.TXTZImaginariaPhoenix.Name = "TXTZImaginariaPhoenix"
        '
        'TXTZRealPhoenix
        '
        resources.ApplyResources(Me.TXTZRealPhoenix, "TXTZRealPhoenix")
        Me.TXTZRealPhoenix.Name = "TXTZRealPhoenix"
        '
        'LBLZInicialPhoenix
        '
        resources.ApplyResources(Me.LBLZInicialPhoenix, "LBLZInicialPhoenix")
        Me.LBLZInicialPhoenix.Name = "LBLZInicialPhoenix"
        '
        'CHKInvertirPhoenix
        '
        resources.ApplyResources(Me.CHKInvertirPhoenix, "CHKInvertirPhoenix")
        Me.CHKInvertirPhoenix.Name = "CHKInvertirPhoenix"
        Me.CHKInvertirPhoenix.UseVisualStyleBackColor = True
        '
        'TXTDImaginariaPhoenix
        '
        resources.ApplyResources(Me.TXTDImaginariaPhoenix, "TXTDImaginariaPhoenix")
        Me.TXTDImaginariaPhoenix.Name = "TXTDImaginariaPhoenix"
        '
        'TXTDRealPhoenix
        '
        resources.ApplyResources(Me.TXTDRealPhoenix, "TXTDRealPhoenix")
        Me.TXTDRealPhoenix.Name = "TXTDRealPhoenix"
        '
        'LBLDistorsion
        '
        resources.ApplyResources(Me.LBLDistorsion, "LBLDistorsion")
        Me.LBLDistorsion.Name = "LBLDistorsion"
        '
        'LBLI03
        '
        resources.ApplyResources(Me.LBLI03, "LBLI03")
        Me.LBLI03.Name = "LBLI03"
        '
        'LBLI02
        '
        resources.ApplyResources(Me.LBLI02, "LBLI02")
        Me.LBLI02.Name = "LBLI02"
        '
        'TXTCImaginariaPhoenix
        '
        resources.ApplyResources(Me.TXTCImaginariaPhoenix, "TXTCImaginariaPhoenix")
        Me.TXTCImaginariaPhoenix.Name = "TXTCImaginariaPhoenix"
        '
        'TXTCRealPhoenix
        '
        resources.ApplyResources(Me.TXTCRealPhoenix, "TXTCRealPhoenix")
        Me.TXTCRealPhoenix.Name = "TXTCRealPhoenix"
        '
        'CHKJuliaPhoenix
        '
        resources.ApplyResources(Me.CHKJuliaPhoenix, "CHKJuliaPhoenix")
        Me.CHKJuliaPhoenix.Name = "CHKJuliaPhoenix"
        Me.CHKJuliaPhoenix.UseVisualStyleBackColor = True
        '
        'TPBurningShip
        '
        Me.TPBurningShip.Controls.Add(Me.LBLI12)
        Me.TPBurningShip.Controls.Add(Me.TXTZImaginariaBShip)
        Me.TPBurningShip.Controls.Add(Me.TXTZRealBShip)
        Me.TPBurningShip.Controls.Add(Me.LBLZInicialBShip)
        Me.TPBurningShip.Controls.Add(Me.CHKInvertirBShip)
        Me.TPBurningShip.Controls.Add(Me.Label1)
        Me.TPBurningShip.Controls.Add(Me.TXTCImaginariaBShip)
        Me.TPBurningShip.Controls.Add(Me.TXTCRealBShip)
        Me.TPBurningShip.Controls.Add(Me.CHKJuliaBShip)
        resources.ApplyResources(Me.TPBurningShip, "TPBurningShip")
        Me.TPBurningShip.Name = "TPBurningShip"
        Me.TPBurningShip.UseVisualStyleBackColor = True
        '
        'LBLI12
        '
        resources.ApplyResources(Me.LBLI12, "LBLI12")
        Me.LBLI12.Name = "LBLI12"
        '
        'TXTZImaginariaBShip
        '
        resources.ApplyResources(Me.TXTZImaginariaBShip, "TXTZImaginariaBShip")
        Me.TXTZImaginariaBShip.Name = "TXTZImaginariaBShip"
        '
        'TXTZRealBShip
        '
        resources.ApplyResources(Me.TXTZRealBShip, "TXTZRealBShip")
        Me.TXTZRealBShip.Name = "TXTZRealBShip"
        '
        'LBLZInicialBShip
        '
        resources.ApplyResources(Me.LBLZInicialBShip, "LBLZInicialBShip")
        Me.LBLZInicialBShip.Name = "LBLZInicialBShip"
        '
        'CHKInvertirBShip
        '
        resources.ApplyResources(Me.CHKInvertirBShip, "CHKInvertirBShip")
        Me.CHKInvertirBShip.Name = "CHKInvertirBShip"
        Me.CHKInvertirBShip.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'TXTCImaginariaBShip
        '
        resources.ApplyResources(Me.TXTCImaginariaBShip, "TXTCImaginariaBShip")
        Me.TXTCImaginariaBShip.Name = "TXTCImaginariaBShip"
        '
        'TXTCRealBShip
        '
        resources.ApplyResources(Me.TXTCRealBShip, "TXTCRealBShip")
        Me.TXTCRealBShip.Name = "TXTCRealBShip"
        '
        'CHKJuliaBShip
        '
        resources.ApplyResources(Me.CHKJuliaBShip, "CHKJuliaBShip")
        Me.CHKJuliaBShip.Name = "CHKJuliaBShip"
        Me.CHKJuliaBShip.UseVisualStyleBackColor = True
        '
        'TPIRF
        '
        Me.TPIRF.Controls.Add(Me.CHKInvertirIRF)
        Me.TPIRF.Controls.Add(Me.RBIRFSteffensen)
        Me.TPIRF.Controls.Add(Me.RBIRFHouseholder)
        Me.TPIRF.Controls.Add(Me.RBIRFSchroder)
        Me.TPIRF.Controls.Add(Me.RBIRFSecante)
        Me.TPIRF.Controls.Add(Me.RBIRFHalley)
        Me.TPIRF.Controls.Add(Me.RBIRFNewton)
        Me.TPIRF.Controls.Add(Me.LBLI08)
        Me.TPIRF.Controls.Add(Me.TXTRImaginariaIRF)
        Me.TPIRF.Controls.Add(Me.TXTRRealIRF)
        Me.TPIRF.Controls.Add(Me.LBLRelajacion02)
        resources.ApplyResources(Me.TPIRF, "TPIRF")
        Me.TPIRF.Name = "TPIRF"
        Me.TPIRF.UseVisualStyleBackColor = True
        '
        'CHKInvertirIRF
        '
        resources.ApplyResources(Me.CHKInvertirIRF, "CHKInvertirIRF")
        Me.CHKInvertirIRF.Name = "CHKInvertirIRF"
        Me.CHKInvertirIRF.UseVisualStyleBackColor = True
        '
        'RBIRFSteffensen
        '
        resources.ApplyResources(Me.RBIRFSteffensen, "RBIRFSteffensen")
        Me.RBIRFSteffensen.Name = "RBIRFSteffensen"
        Me.RBIRFSteffensen.UseVisualStyleBackColor = True
        '
        'RBIRFHouseholder
        '
        resources.ApplyResources(Me.RBIRFHouseholder, "RBIRFHouseholder")
        Me.RBIRFHouseholder.Name = "RBIRFHouseholder"
        Me.RBIRFHouseholder.UseVisualStyleBackColor = True
        '
        'RBIRFSchroder
        '
        resources.ApplyResources(Me.RBIRFSchroder, "RBIRFSchroder")
        Me.RBIRFSchroder.Name = "RBIRFSchroder"
        Me.RBIRFSchroder.UseVisualStyleBackColor = True
        '
        'RBIRFSecante
        '
        resources.ApplyResources(Me.RBIRFSecante, "RBIRFSecante")
        Me.RBIRFSecante.Name = "RBIRFSecante"
        Me.RBIRFSecante.UseVisualStyleBackColor = True
        '
        'RBIRFHalley
        '
        resources.ApplyResources(Me.RBIRFHalley, "RBIRFHalley")
        Me.RBIRFHalley.Name = "RBIRFHalley"
        Me.RBIRFHalley.UseVisualStyleBackColor = True
        '
        'RBIRFNewton
        '
        resources.ApplyResources(Me.RBIRFNewton, "RBIRFNewton")
        Me.RBIRFNewton.Name = "RBIRFNewton"
        Me.RBIRFNewton.UseVisualStyleBackColor = True
        '
        'LBLI08
        '
        resources.ApplyResources(Me.LBLI08, "LBLI08")
        Me.LBLI08.Name = "LBLI08"
        '
        'TXTRImaginariaIRF
        '
        resources.ApplyResources(Me.TXTRImaginariaIRF, "TXTRImaginariaIRF")
        Me.TXTRImaginariaIRF.Name = "TXTRImaginariaIRF"
        '
        'TXTRRealIRF
        '
        resources.ApplyResources(Me.TXTRRealIRF, "TXTRRealIRF")
        Me.TXTRRealIRF.Name = "TXTRRealIRF"
        '
        'LBLRelajacion02
        '
        resources.ApplyResources(Me.LBLRelajacion02, "LBLRelajacion02")
        Me.LBLRelajacion02.Name = "LBLRelajacion02"
        '
        'TPNova
        '
        Me.TPNova.Controls.Add(Me.CBMetodoIRF)
        Me.TPNova.Controls.Add(Me.CHKInvertirNova)
        Me.TPNova.Controls.Add(Me.LBLI07)
        Me.TPNova.Controls.Add(Me.LBLMetodoIRF)
        Me.TPNova.Controls.Add(Me.TXTRImaginariaNova)
        Me.TPNova.Controls.Add(Me.TXTRRealNova)
        Me.TPNova.Controls.Add(Me.LBLRelajacion01)
        Me.TPNova.Controls.Add(Me.LBLI05)
        Me.TPNova.Controls.Add(Me.TXTZImaginariaNova)
        Me.TPNova.Controls.Add(Me.TXTZRealNova)
        Me.TPNova.Controls.Add(Me.LBLZInicialNova)
        Me.TPNova.Controls.Add(Me.LBLI04)
        Me.TPNova.Controls.Add(Me.TXTCImaginariaNova)
        Me.TPNova.Controls.Add(Me.TXTCRealNova)
        Me.TPNova.Controls.Add(Me.CHKJuliaNova)
        resources.ApplyResources(Me.TPNova, "TPNova")
        Me.TPNova.Name = "TPNova"
        Me.TPNova.UseVisualStyleBackColor = True
        '
        'CBMetodoIRF
        '
        Me.CBMetodoIRF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBMetodoIRF.FormattingEnabled = True
        Me.CBMetodoIRF.Items.AddRange(New Object() {resources.GetString("CBMetodoIRF.Items"), resources.GetString("CBMetodoIRF.Items1"), resources.GetString("CBMetodoIRF.Items2"), resources.GetString("CBMetodoIRF.Items3")})
        resources.ApplyResources(Me.CBMetodoIRF, "CBMetodoIRF")
        Me.CBMetodoIRF.Name = "CBMetodoIRF"
        '
        'CHKInvertirNova
        '
        resources.ApplyResources(Me.CHKInvertirNova, "CHKInvertirNova")
        Me.CHKInvertirNova.Name = "CHKInvertirNova"
        Me.CHKInvertirNova.UseVisualStyleBackColor = True
        '
        'LBLI07
        '
        resources.ApplyResources(Me.LBLI07, "LBLI07")
        Me.LBLI07.Name = "LBLI07"
        '
        'LBLMetodoIRF
        '
        resources.ApplyResources(Me.LBLMetodoIRF, "LBLMetodoIRF")
        Me.LBLMetodoIRF.Name = "LBLMetodoIRF"
        '
        'TXTRImaginariaNova
        '
        resources.ApplyResources(Me.TXTRImaginariaNova, "TXTRImaginariaNova")
        Me.TXTRImaginariaNova.Name = "TXTRImaginariaNova"
        '
        'TXTRRealNova
        '
        resources.ApplyResources(Me.TXTRRealNova, "TXTRRealNova")
        Me.TXTRRealNova.Name = "TXTRRealNova"
        '
        'LBLRelajacion01
        '
        resources.ApplyResources(Me.LBLRelajacion01, "LBLRelajacion01")
        Me.LBLRelajacion01.Name = "LBLRelajacion01"
        '
        'LBLI05
        '
        resources.ApplyResources(Me.LBLI05, "LBLI05")
        Me.LBLI05.Name = "LBLI05"
        '
        'TXTZImaginariaNova
        '
        resources.ApplyResources(Me.TXTZImaginariaNova, "TXTZImaginariaNova")
        Me.TXTZImaginariaNova.Name = "TXTZImaginariaNova"
        '
        'TXTZRealNova
        '
        resources.ApplyResources(Me.TXTZRealNova, "TXTZRealNova")
        Me.TXTZRealNova.Name = "TXTZRealNova"
        '
        'LBLZInicialNova
        '
        resources.ApplyResources(Me.LBLZInicialNova, "LBLZInicialNova")
        Me.LBLZInicialNova.Name = "LBLZInicialNova"
        '
        'LBLI04
        '
        resources.ApplyResources(Me.LBLI04, "LBLI04")
        Me.LBLI04.Name = "LBLI04"
        '
        'TXTCImaginariaNova
        '
        resources.ApplyResources(Me.TXTCImaginariaNova, "TXTCImaginariaNova")
        Me.TXTCImaginariaNova.Name = "TXTCImaginariaNova"
        '
        'TXTCRealNova
        '
        resources.ApplyResources(Me.TXTCRealNova, "TXTCRealNova")
        Me.TXTCRealNova.Name = "TXTCRealNova"
        '
        'CHKJuliaNova
        '
        resources.ApplyResources(Me.CHKJuliaNova, "CHKJuliaNova")
        Me.CHKJuliaNova.Name = "CHKJuliaNova"
        Me.CHKJuliaNova.UseVisualStyleBackColor = True
        '
        'TPBifurcacion
        '
        Me.TPBifurcacion.Controls.Add(Me.PLyapunov)
        Me.TPBifurcacion.Controls.Add(Me.CHKLyapunov)
        Me.TPBifurcacion.Controls.Add(Me.RBBIFLogistica)
        Me.TPBifurcacion.Controls.Add(Me.RBBIFMandelbrot)
        resources.ApplyResources(Me.TPBifurcacion, "TPBifurcacion")
        Me.TPBifurcacion.Name = "TPBifurcacion"
        Me.TPBifurcacion.UseVisualStyleBackColor = True
        '
        'PLyapunov
        '
        Me.PLyapunov.Controls.Add(Me.LBLXInicial)
        Me.PLyapunov.Controls.Add(Me.LBLSecuenciaLyapunov)
        Me.PLyapunov.Controls.Add(Me.TXTXInicial)
        Me.PLyapunov.Controls.Add(Me.BTNAplicarLyapunov)
        Me.PLyapunov.Controls.Add(Me.SecuenciaLyapunovCHK15)
        Me.PLyapunov.Controls.Add(Me.SecuenciaLyapunovCHK14)
        Me.PLyapunov.Controls.Add(Me.SecuenciaLyapunovCHK13)
        Me.PLyapunov.Controls.Add(Me.SecuenciaLyapunovCHK12)
        Me.PLyapunov.Controls.Add(Me.SecuenciaLyapunovCHK11)
        Me.PLyapunov.Controls.Add(Me.SecuenciaLyapunovCHK10)
        Me.PLyapunov.Controls.Add(Me.SecuenciaLyapunovCHK09)
        Me.PLyapunov.Controls.Add(Me.SecuenciaLyapunovCHK08)
        Me.PLyapunov.Controls.Add(Me.SecuenciaLyapunovCHK07)
        Me.PLyapunov.Controls.Add(Me.SecuenciaLyapunovCHK06)
        Me.PLyapunov.Controls.Add(Me.SecuenciaLyapunovCHK05)
        Me.PLyapunov.Controls.Add(Me.SecuenciaLyapunovCHK04)
        Me.PLyapunov.Controls.Add(Me.SecuenciaLyapunovCHK03)
        Me.PLyapunov.Controls.Add(Me.SecuenciaLyapunovCHK02)
        Me.PLyapunov.Controls.Add(Me.SecuenciaLyapunovCHK01)
        Me.PLyapunov.Controls.Add(Me.SecuenciaLyapunovCHK00)
        Me.PLyapunov.Controls.Add(Me.TBLongitudSecuenciaLyapunov)
        resources.ApplyResources(Me.PLyapunov, "PLyapunov")
        Me.PLyapunov.Name = "PLyapunov"
        '
        'LBLXInicial
        '
        resources.ApplyResources(Me.LBLXInicial, "LBLXInicial")
        Me.LBLXInicial.Name = "LBLXInicial"
        '
        'LBLSecuenciaLyapunov
        '
        resources.ApplyResources(Me.LBLSecuenciaLyapunov, "LBLSecuenciaLyapunov")
        Me.LBLSecuenciaLyapunov.Name = "LBLSecuenciaLyapunov"
        '
        'TXTXInicial
        '
        resources.ApplyResources(Me.TXTXInicial, "TXTXInicial")
        Me.TXTXInicial.Name = "TXTXInicial"
        '
        'BTNAplicarLyapunov
        '
        resources.ApplyResources(Me.BTNAplicarLyapunov, "BTNAplicarLyapunov")
        Me.BTNAplicarLyapunov.Name = "BTNAplicarLyapunov"
        Me.BTNAplicarLyapunov.UseVisualStyleBackColor = True
        '
        'SecuenciaLyapunovCHK15
        '
        resources.ApplyResources(Me.SecuenciaLyapunovCHK15, "SecuenciaLyapunovCHK15")
        Me.SecuenciaLyapunovCHK15.Name = "SecuenciaLyapunovCHK15"
        Me.SecuenciaLyapunovCHK15.UseVisualStyleBackColor = True
        '
        'SecuenciaLyapunovCHK14
        '
        resources.ApplyResources(Me.SecuenciaLyapunovCHK14, "SecuenciaLyapunovCHK14")
        Me.SecuenciaLyapunovCHK14.Name = "SecuenciaLyapunovCHK14"
        Me.SecuenciaLyapunovCHK14.UseVisualStyleBackColor = True
        '
        'SecuenciaLyapunovCHK13
        '
        resources.ApplyResources(Me.SecuenciaLyapunovCHK13, "SecuenciaLyapunovCHK13")
        Me.SecuenciaLyapunovCHK13.Name = "SecuenciaLyapunovCHK13"
        Me.SecuenciaLyapunovCHK13.UseVisualStyleBackColor = True
        '
        'SecuenciaLyapunovCHK12
        '
        resources.ApplyResources(Me.SecuenciaLyapunovCHK12, "SecuenciaLyapunovCHK12")
        Me.SecuenciaLyapunovCHK12.Name = "SecuenciaLyapunovCHK12"
        Me.SecuenciaLyapunovCHK12.UseVisualStyleBackColor = True
        '
        'SecuenciaLyapunovCHK11
        '
        resources.ApplyResources(Me.SecuenciaLyapunovCHK11, "SecuenciaLyapunovCHK11")
        Me.SecuenciaLyapunovCHK11.Name = "SecuenciaLyapunovCHK11"
        Me.SecuenciaLyapunovCHK11.UseVisualStyleBackColor = True
        '
        'SecuenciaLyapunovCHK10
        '
        resources.ApplyResources(Me.SecuenciaLyapunovCHK10, "SecuenciaLyapunovCHK10")
        Me.SecuenciaLyapunovCHK10.Name = "SecuenciaLyapunovCHK10"
        Me.SecuenciaLyapunovCHK10.UseVisualStyleBackColor = True
        '
        'SecuenciaLyapunovCHK09
        '
        resources.ApplyResources(Me.SecuenciaLyapunovCHK09, "SecuenciaLyapunovCHK09")
        Me.SecuenciaLyapunovCHK09.Name = "SecuenciaLyapunovCHK09"
        Me.SecuenciaLyapunovCHK09.UseVisualStyleBackColor = True
        '
        'SecuenciaLyapunovCHK08
        '
        resources.ApplyResources(Me.SecuenciaLyapunovCHK08, "SecuenciaLyapunovCHK08")
        Me.SecuenciaLyapunovCHK08.Name = "SecuenciaLyapunovCHK08"
        Me.SecuenciaLyapunovCHK08.UseVisualStyleBackColor = True
        '
        'SecuenciaLyapunovCHK07
        '
        resources.ApplyResources(Me.SecuenciaLyapunovCHK07, "SecuenciaLyapunovCHK07")
        Me.SecuenciaLyapunovCHK07.Name = "SecuenciaLyapunovCHK07"
        Me.SecuenciaLyapunovCHK07.UseVisualStyleBackColor = True
        '
        'SecuenciaLyapunovCHK06
        '
        resources.ApplyResources(Me.SecuenciaLyapunovCHK06, "SecuenciaLyapunovCHK06")
        Me.SecuenciaLyapunovCHK06.Name = "SecuenciaLyapunovCHK06"
        Me.SecuenciaLyapunovCHK06.UseVisualStyleBackColor = True
        '
        'SecuenciaLyapunovCHK05
        '
        resources.ApplyResources(Me.SecuenciaLyapunovCHK05, "SecuenciaLyapunovCHK05")
        Me.SecuenciaLyapunovCHK05.Name = "SecuenciaLyapunovCHK05"
        Me.SecuenciaLyapunovCHK05.UseVisualStyleBackColor = True
        '
        'SecuenciaLyapunovCHK04
        '
        resources.ApplyResources(Me.SecuenciaLyapunovCHK04, "SecuenciaLyapunovCHK04")
        Me.SecuenciaLyapunovCHK04.Name = "SecuenciaLyapunovCHK04"
        Me.SecuenciaLyapunovCHK04.UseVisualStyleBackColor = True
        '
        'SecuenciaLyapunovCHK03
        '
        resources.ApplyResources(Me.SecuenciaLyapunovCHK03, "SecuenciaLyapunovCHK03")
        Me.SecuenciaLyapunovCHK03.Name = "SecuenciaLyapunovCHK03"
        Me.SecuenciaLyapunovCHK03.UseVisualStyleBackColor = True
        '
        'SecuenciaLyapunovCHK02
        '
        resources.ApplyResources(Me.SecuenciaLyapunovCHK02, "SecuenciaLyapunovCHK02")
        Me.SecuenciaLyapunovCHK02.Name = "SecuenciaLyapunovCHK02"
        Me.SecuenciaLyapunovCHK02.UseVisualStyleBackColor = True
        '
        'SecuenciaLyapunovCHK01
        '
        resources.ApplyResources(Me.SecuenciaLyapunovCHK01, "SecuenciaLyapunovCHK01")
        Me.SecuenciaLyapunovCHK01.Name = "SecuenciaLyapunovCHK01"
        Me.SecuenciaLyapunovCHK01.UseVisualStyleBackColor = True
        '
        'SecuenciaLyapunovCHK00
        '
        resources.ApplyResources(Me.SecuenciaLyapunovCHK00, "SecuenciaLyapunovCHK00")
        Me.SecuenciaLyapunovCHK00.Name = "SecuenciaLyapunovCHK00"
        Me.SecuenciaLyapunovCHK00.UseVisualStyleBackColor = True
        '
        'TBLongitudSecuenciaLyapunov
        '
        resources.ApplyResources(Me.TBLongitudSecuenciaLyapunov, "TBLongitudSecuenciaLyapunov")
        Me.TBLongitudSecuenciaLyapunov.Maximum = 15
        Me.TBLongitudSecuenciaLyapunov.Minimum = 1
        Me.TBLongitudSecuenciaLyapunov.Name = "TBLongitudSecuenciaLyapunov"
        Me.TBLongitudSecuenciaLyapunov.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TBLongitudSecuenciaLyapunov.Value = 15
        '
        'CHKLyapunov
        '
        resources.ApplyResources(Me.CHKLyapunov, "CHKLyapunov")
        Me.CHKLyapunov.Name = "CHKLyapunov"
        Me.CHKLyapunov.UseVisualStyleBackColor = True
        '
        'RBBIFLogistica
        '
        resources.ApplyResources(Me.RBBIFLogistica, "RBBIFLogistica")
        Me.RBBIFLogistica.Name = "RBBIFLogistica"
        Me.RBBIFLogistica.UseVisualStyleBackColor = True
        '
        'RBBIFMandelbrot
        '
        resources.ApplyResources(Me.RBBIFMandelbrot, "RBBIFMandelbrot")
        Me.RBBIFMandelbrot.Name = "RBBIFMandelbrot"
        Me.RBBIFMandelbrot.UseVisualStyleBackColor = True
        '
        'TPBuddhabrot
        '
        Me.TPBuddhabrot.Controls.Add(Me.CHKInvertirBuddhabrot)
        resources.ApplyResources(Me.TPBuddhabrot, "TPBuddhabrot")
        Me.TPBuddhabrot.Name = "TPBuddhabrot"
        Me.TPBuddhabrot.UseVisualStyleBackColor = True
        '
        'CHKInvertirBuddhabrot
        '
        resources.ApplyResources(Me.CHKInvertirBuddhabrot, "CHKInvertirBuddhabrot")
        Me.CHKInvertirBuddhabrot.Name = "CHKInvertirBuddhabrot"
        Me.CHKInvertirBuddhabrot.UseVisualStyleBackColor = True
        '
        'FractalForm2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TCFractales)
        Me.Controls.Add(Me.GBConfiguracion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormularioFractalAvanzado"
        Me.GBConfiguracion.ResumeLayout(False)
        Me.GBConfiguracion.PerformLayout()
        Me.TCFractales.ResumeLayout(False)
        Me.TPMandelbrot.ResumeLayout(False)
        Me.TPMandelbrot.PerformLayout()
        Me.TPPhoenix.ResumeLayout(False)
        Me.TPPhoenix.PerformLayout()
        Me.TPBurningShip.ResumeLayout(False)
        Me.TPBurningShip.PerformLayout()
        Me.TPIRF.ResumeLayout(False)
        Me.TPIRF.PerformLayout()
        Me.TPNova.ResumeLayout(False)
        Me.TPNova.PerformLayout()
        Me.TPBifurcacion.ResumeLayout(False)
        Me.TPBifurcacion.PerformLayout()
        Me.PLyapunov.ResumeLayout(False)
        Me.PLyapunov.PerformLayout()
        CType(Me.TBLongitudSecuenciaLyapunov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TPBuddhabrot.ResumeLayout(False)
        Me.TPBuddhabrot.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GBConfiguracion As System.Windows.Forms.GroupBox
    Friend WithEvents LBLIteraciones As System.Windows.Forms.Label
    Friend WithEvents TXTIteraciones As System.Windows.Forms.TextBox
    Friend WithEvents TCFractales As System.Windows.Forms.TabControl
    Friend WithEvents TPMandelbrot As System.Windows.Forms.TabPage
    Friend WithEvents TPIRF As System.Windows.Forms.TabPage
    Friend WithEvents LBLI01 As System.Windows.Forms.Label
    Friend WithEvents TXTCImaginariaMandelbrot As System.Windows.Forms.TextBox
    Friend WithEvents TXTCRealMandelbrot As System.Windows.Forms.TextBox
    Friend WithEvents CHKJuliaSet As System.Windows.Forms.CheckBox
    Friend WithEvents TPNova As System.Windows.Forms.TabPage
    Friend WithEvents LBLI04 As System.Windows.Forms.Label
    Friend WithEvents TXTCImaginariaNova As System.Windows.Forms.TextBox
    Friend WithEvents TXTCRealNova As System.Windows.Forms.TextBox
    Friend WithEvents CHKJuliaNova As System.Windows.Forms.CheckBox
    Friend WithEvents LBLI05 As System.Windows.Forms.Label
    Friend WithEvents TXTZImaginariaNova As System.Windows.Forms.TextBox
    Friend WithEvents TXTZRealNova As System.Windows.Forms.TextBox
    Friend WithEvents LBLZInicialNova As System.Windows.Forms.Label
    Friend WithEvents TXTRImaginariaNova As System.Windows.Forms.TextBox
    Friend WithEvents TXTRRealNova As System.Windows.Forms.TextBox
    Friend WithEvents LBLRelajacion01 As System.Windows.Forms.Label
    Friend WithEvents LBLExponente As System.Windows.Forms.Label
    Friend WithEvents TXTExponenteDeZ As System.Windows.Forms.TextBox
    Friend WithEvents LBLCentro As System.Windows.Forms.Label
    Friend WithEvents TXTCoordenadaCentralY As System.Windows.Forms.TextBox
    Friend WithEvents TXTCoordenadaCentralX As System.Windows.Forms.TextBox
    Friend WithEvents TPPhoenix As System.Windows.Forms.TabPage
    Friend WithEvents TXTDImaginariaPhoenix As System.Windows.Forms.TextBox
    Friend WithEvents TXTDRealPhoenix As System.Windows.Forms.TextBox
    Friend WithEvents LBLDistorsion As System.Windows.Forms.Label
    Friend WithEvents LBLI03 As System.Windows.Forms.Label
    Friend WithEvents LBLI02 As System.Windows.Forms.Label
    Friend WithEvents TXTCImaginariaPhoenix As System.Windows.Forms.TextBox
    Friend WithEvents TXTCRealPhoenix As System.Windows.Forms.TextBox
    Friend WithEvents CHKJuliaPhoenix As System.Windows.Forms.CheckBox
    Friend WithEvents LBLMetodoIRF As System.Windows.Forms.Label
    Friend WithEvents LBLI07 As System.Windows.Forms.Label
    Friend WithEvents LBLI08 As System.Windows.Forms.Label
    Friend WithEvents TXTRImaginariaIRF As System.Windows.Forms.TextBox
    Friend WithEvents TXTRRealIRF As System.Windows.Forms.TextBox
    Friend WithEvents LBLRelajacion02 As System.Windows.Forms.Label
    Friend WithEvents CHKInvertirNova As System.Windows.Forms.CheckBox
    Friend WithEvents CHKInvertirMandelbrot As System.Windows.Forms.CheckBox
    Friend WithEvents CHKInvertirPhoenix As System.Windows.Forms.CheckBox
    Friend WithEvents TPBurningShip As System.Windows.Forms.TabPage
    Friend WithEvents CHKInvertirBShip As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TXTCImaginariaBShip As System.Windows.Forms.TextBox
    Friend WithEvents TXTCRealBShip As System.Windows.Forms.TextBox
    Friend WithEvents CHKJuliaBShip As System.Windows.Forms.CheckBox
    Friend WithEvents LBLI10 As System.Windows.Forms.Label
    Friend WithEvents TXTZImaginariaMandelbrot As System.Windows.Forms.TextBox
    Friend WithEvents TXTZRealMandelbrot As System.Windows.Forms.TextBox
    Friend WithEvents LBLZInicialMandelbrot As System.Windows.Forms.Label
    Friend WithEvents LBLI11 As System.Windows.Forms.Label
    Friend WithEvents TXTZImaginariaPhoenix As System.Windows.Forms.TextBox
    Friend WithEvents TXTZRealPhoenix As System.Windows.Forms.TextBox
    Friend WithEvents LBLZInicialPhoenix As System.Windows.Forms.Label
    Friend WithEvents LBLI12 As System.Windows.Forms.Label
    Friend WithEvents TXTZImaginariaBShip As System.Windows.Forms.TextBox
    Friend WithEvents TXTZRealBShip As System.Windows.Forms.TextBox
    Friend WithEvents LBLZInicialBShip As System.Windows.Forms.Label
    Friend WithEvents RBIRFNewton As System.Windows.Forms.RadioButton
    Friend WithEvents RBIRFSecante As System.Windows.Forms.RadioButton
    Friend WithEvents RBIRFHalley As System.Windows.Forms.RadioButton
    Friend WithEvents RBIRFSteffensen As System.Windows.Forms.RadioButton
    Friend WithEvents RBIRFHouseholder As System.Windows.Forms.RadioButton
    Friend WithEvents RBIRFSchroder As System.Windows.Forms.RadioButton
    Friend WithEvents CBMetodoIRF As System.Windows.Forms.ComboBox
    Friend WithEvents CHKInvertirIRF As System.Windows.Forms.CheckBox
    Friend WithEvents TPBifurcacion As System.Windows.Forms.TabPage
    Friend WithEvents RBBIFLogistica As System.Windows.Forms.RadioButton
    Friend WithEvents RBBIFMandelbrot As System.Windows.Forms.RadioButton
    Friend WithEvents TPBuddhabrot As System.Windows.Forms.TabPage
    Friend WithEvents CHKInvertirBuddhabrot As System.Windows.Forms.CheckBox
    Friend WithEvents CHKLyapunov As System.Windows.Forms.CheckBox
    Friend WithEvents PLyapunov As System.Windows.Forms.Panel
    Friend WithEvents LBLXInicial As System.Windows.Forms.Label
    Friend WithEvents LBLSecuenciaLyapunov As System.Windows.Forms.Label
    Friend WithEvents TXTXInicial As System.Windows.Forms.TextBox
    Friend WithEvents BTNAplicarLyapunov As System.Windows.Forms.Button
    Friend WithEvents SecuenciaLyapunovCHK15 As System.Windows.Forms.CheckBox
    Friend WithEvents SecuenciaLyapunovCHK14 As System.Windows.Forms.CheckBox
    Friend WithEvents SecuenciaLyapunovCHK13 As System.Windows.Forms.CheckBox
    Friend WithEvents SecuenciaLyapunovCHK12 As System.Windows.Forms.CheckBox
    Friend WithEvents SecuenciaLyapunovCHK11 As System.Windows.Forms.CheckBox
    Friend WithEvents SecuenciaLyapunovCHK10 As System.Windows.Forms.CheckBox
    Friend WithEvents SecuenciaLyapunovCHK09 As System.Windows.Forms.CheckBox
    Friend WithEvents SecuenciaLyapunovCHK08 As System.Windows.Forms.CheckBox
    Friend WithEvents SecuenciaLyapunovCHK07 As System.Windows.Forms.CheckBox
    Friend WithEvents SecuenciaLyapunovCHK06 As System.Windows.Forms.CheckBox
    Friend WithEvents SecuenciaLyapunovCHK05 As System.Windows.Forms.CheckBox
    Friend WithEvents SecuenciaLyapunovCHK04 As System.Windows.Forms.CheckBox
    Friend WithEvents SecuenciaLyapunovCHK03 As System.Windows.Forms.CheckBox
    Friend WithEvents SecuenciaLyapunovCHK02 As System.Windows.Forms.CheckBox
    Friend WithEvents SecuenciaLyapunovCHK01 As System.Windows.Forms.CheckBox
    Friend WithEvents SecuenciaLyapunovCHK00 As System.Windows.Forms.CheckBox
    Friend WithEvents TBLongitudSecuenciaLyapunov As System.Windows.Forms.TrackBar
End Class
