<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class ImageViewerForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for designer-created components, released by Dispose only when disposing is True.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    Friend WithEvents _tabAreas As System.Windows.Forms.TabControl
    Friend WithEvents _generalTab As System.Windows.Forms.TabPage
    Friend WithEvents _initialZTab As System.Windows.Forms.TabPage
    Friend WithEvents _constantCTab As System.Windows.Forms.TabPage
    Friend WithEvents _constantDTab As System.Windows.Forms.TabPage
    Friend WithEvents _centerXYTab As TabPage
    Friend WithEvents _centerXYGroup As GroupBox
    Friend WithEvents _incrementYLabel As Label
    Friend WithEvents _incrementXBar As HScrollBar
    Friend WithEvents _incrementXLabel As Label
    Friend WithEvents _incrementYBar As HScrollBar
    Friend WithEvents _centerXYButton As Button
    Friend WithEvents _incrementYDecLabel As Label
    Friend WithEvents _incrementXDecLabel As Label

    Friend CancelRequested As Boolean
    ''' <summary>
    ''' The form owns this bitmap and disposes it along with the form.
    ''' </summary>
    Private _image As System.Drawing.Bitmap
    Private _increment As Integer = 100
    Private _bestScore As Integer = Integer.MaxValue
    ''' <summary>
    ''' Field initializers run before the constructor body, so this copies EscapeRadius once, when
    ''' the form is created.
    ''' </summary>
    Private _defaultSize As Integer = AppHost.Forms.FractalForm.EscapeRadius
    Private _savedFirst As Byte = 1
    Private _mediumLevel As Byte = 1
    Private _decimalPlaces As Byte = 3
    Private _isInitialized As Boolean
    ''' <summary>
    ''' Upper bound 6 gives seven elements, indexes 0 to 6, all initially False.
    ''' </summary>
    Private _checkedStates As Boolean() = New Boolean(6) {}

    ''' <summary>
    ''' InitializeComponent builds and wires the controls declared above.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' Finally ensures the base Dispose still runs if releasing the bitmap or components
        ' throws.
        Try
            ' Managed objects are released only on an explicit Dispose call, not from a finalizer.
            If disposing Then
                If _image IsNot Nothing Then
                    _image.Dispose()
                End If
                If _components IsNot Nothing Then
                    _components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
