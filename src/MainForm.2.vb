Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    Dim _windowState As FormWindowState = FormWindowState.Normal
    ''' <summary>
    ''' Field initializers run before the constructor body, so this reads AppHost.Forms.FractalForm
    ''' before InitializeComponent has created any control of this form. ActiveView, FractalView,
    ''' Viewer and PreviewState below all read this one field.
    ''' </summary>
    Friend ActiveChild As FractalForm = AppHost.Forms.FractalForm

    ''' <summary>
    ''' These start as empty arrays, not Nothing, so Length and For Each work before anything is
    ''' loaded.
    ''' </summary>
    Friend ChildTags As String()() = New String(-1)() {}
    ''' <summary>
    ''' An upper bound of -1 is how Visual Basic declares a zero-length array, and _history and
    ''' _extensions use the same form. ChildTags above is jagged, so its empty outer array also
    ''' means no inner arrays exist yet.
    ''' </summary>
    Friend _filters As String() = New String(-1) {}
    Friend _history As String() = New String(-1) {}
    Friend _extensions As String() = New String(-1) {}
    ''' <summary>
    ''' CType turns the integer 1 into whichever ZoomMode member has that value. The renderer is
    ''' built with each MainForm, together with the number 30, before InitializeComponent runs.
    ''' </summary>
    Friend History As New FractalRenderer(CType(1, FractalRenderer.ZoomMode), 30)
    Dim _isReady As Boolean = True
    ''' <summary>
    ''' Command() returns the raw argument text after the program name.
    ''' </summary>
    Friend _commandLine As String = Command()
    ''' <summary>
    ''' Each ratio table holds 13 sizes that grow in fixed steps and end at a 2048-wide entry (2184
    ''' for 3:2), so one index can pick a comparable size across ratios.
    ''' </summary>
    Friend SquareSizes As Size() = New Size() {New Size(160, 160), New Size(320, 320), New Size(480, 480), New Size(640, 640), New Size(800, 800), New Size(960, 960), New Size(1120, 1120), New Size(1280, 1280), New Size(1440, 1440), New Size(1600, 1600), New Size(1760, 1760), New Size(1920, 1920), New Size(2048, 2048)}
    ''' <summary>
    ''' Heights are width × 3 / 4, e.g. 640 × 3 / 4 = 480. The same index lines up across the
    ''' tables: index 3 gives 640×640, 640×480, 672×448, 640×400 and 640×360.
    ''' </summary>
    Friend Sizes4x3 As Size() = New Size() {New Size(160, 120), New Size(320, 240), New Size(480, 360), New Size(640, 480), New Size(800, 600), New Size(960, 720), New Size(1120, 840), New Size(1280, 960), New Size(1440, 1080), New Size(1600, 1200), New Size(1760, 1320), New Size(1920, 1440), New Size(2048, 1536)}
    ''' <summary>
    ''' Widths step by 168 rather than 160 so every height is a whole number, e.g. 168 × 2 / 3 =
    ''' 112.
    ''' </summary>
    Friend Sizes3x2 As Size() = New Size() {New Size(168, 112), New Size(336, 224), New Size(504, 336), New Size(672, 448), New Size(840, 560), New Size(1008, 672), New Size(1176, 784), New Size(1344, 896), New Size(1512, 1008), New Size(1680, 1120), New Size(1848, 1232), New Size(2016, 1344), New Size(2184, 1456)}
    ''' <summary>
    ''' Heights are width × 5 / 8, e.g. 1280 × 5 / 8 = 800, and the last entry is 2048 × 5 / 8 =
    ''' 1280.
    ''' </summary>
    Friend Sizes16x10 As Size() = New Size() {New Size(160, 100), New Size(320, 200), New Size(480, 300), New Size(640, 400), New Size(800, 500), New Size(960, 600), New Size(1120, 700), New Size(1280, 800), New Size(1440, 900), New Size(1600, 1000), New Size(1760, 1100), New Size(1920, 1200), New Size(2048, 1280)}
    ''' <summary>
    ''' Heights are width × 9 / 16, e.g. 1920 × 9 / 16 = 1080. Because each width is a multiple of
    ''' 32 (160, 320, …, 2048), every height comes out whole, starting from 160 × 9 / 16 = 90.
    ''' </summary>
    Friend Sizes16x9 As Size() = New Size() {New Size(160, 90), New Size(320, 180), New Size(480, 270), New Size(640, 360), New Size(800, 450), New Size(960, 540), New Size(1120, 630), New Size(1280, 720), New Size(1440, 810), New Size(1600, 900), New Size(1760, 990), New Size(1920, 1080), New Size(2048, 1152)}
    ''' <summary>
    ''' All six GetText calls run when the form is constructed, even if only one entry is read
    ''' later. Code that indexes this array depends on the order of the six entries.
    ''' </summary>
    Friend _resourceNames() As String = {StringDecoder.GetText(-671536400), StringDecoder.GetText(-671536389), StringDecoder.GetText(-671536443), StringDecoder.GetText(-671536407), StringDecoder.GetText(-671536489), StringDecoder.GetText(-671536499)}

    ''' <summary>
    ''' Visual Basic runs MyBase.New and then every field initializer above before
    ''' InitializeComponent, so the arrays, History and ActiveChild already exist when the designer
    ''' code builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method rather than into it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer container may be Nothing, and it is disposed only on an explicit Dispose.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' The base Dispose is called whether disposing is True or False, so the Form's own cleanup
        ' happens on both paths.
        MyBase.Dispose(disposing)
    End Sub

    ' The designer's menu items under the names the rest of the program reaches them by.
    Friend Function GetMainMenu() As MenuStrip
        Return mainMenu
    End Function
    ''' <summary>
    ''' Each getter returns the designer's field itself, not a copy, so setting Checked, Enabled or
    ''' Text through the returned item changes the live menu on this form. Each getter returns
    ''' whatever the field holds at the time of the call.
    ''' </summary>
    Friend Function GetMenuDropDown1() As ToolStripMenuItem
        Return menuDropDown1
    End Function
    Friend Function GetMenuDropDown20() As ToolStripMenuItem
        Return menuDropDown20
    End Function
    Friend Function GetMenuDropDown22() As ToolStripMenuItem
        Return menuDropDown22
    End Function
    Friend Function GetMenuDropDown43() As ToolStripMenuItem
        Return menuDropDown43
    End Function
    Friend Function GetMenuDropDown49() As ToolStripMenuItem
        Return menuDropDown49
    End Function
    Friend Function GetCheckMenuItem4() As ToolStripMenuItem
        Return checkMenuItem4
    End Function
    Friend Function GetCheckMenuItem21() As ToolStripMenuItem
        Return checkMenuItem21
    End Function
    Friend Function GetNonaryMenuItem() As ToolStripMenuItem
        Return nonaryMenuItem
    End Function
    Friend Function GetDenaryMenuItem() As ToolStripMenuItem
        Return denaryMenuItem
    End Function
    Friend Function GetUndenaryMenuItem() As ToolStripMenuItem
        Return undenaryMenuItem
    End Function
    Friend Function GetDuodenaryMenuItem() As ToolStripMenuItem
        Return duodenaryMenuItem
    End Function
    ''' <summary>
    ''' These getters return their fields the same way as those above. Only the items listed here
    ''' can be reached through a getter in this part of the class.
    ''' </summary>
    Friend Function GetMenuItem10() As ToolStripMenuItem
        Return menuItem10
    End Function
    Friend Function GetMenuItem11() As ToolStripMenuItem
        Return menuItem11
    End Function
    Friend Function GetMenuItem15() As ToolStripMenuItem
        Return menuItem15
    End Function
    Friend Function GetMenuItem18() As ToolStripMenuItem
        Return menuItem18
    End Function
    Friend Function GetMenuItem19() As ToolStripMenuItem
        Return menuItem19
    End Function
    Friend Function GetMenuItem23() As ToolStripMenuItem
        Return menuItem23
    End Function
    Friend Function GetMenuItem25() As ToolStripMenuItem
        Return menuItem25
    End Function
    Friend Function GetMenuItem26() As ToolStripMenuItem
        Return menuItem26
    End Function
    Friend Function GetMenuItem28() As ToolStripMenuItem
        Return menuItem28
    End Function
    Friend Function GetMenuItem36() As ToolStripMenuItem
        Return menuItem36
    End Function
    Friend Function GetMenuItem37() As ToolStripMenuItem
        Return menuItem37
    End Function
    Friend Function GetMenuItem42() As ToolStripMenuItem
        Return menuItem42
    End Function
    Friend Function GetMenuItem47() As ToolStripMenuItem
        Return menuItem47
    End Function
    Friend Function GetMenuItem50() As ToolStripMenuItem
        Return menuItem50
    End Function
    Friend Function GetMenuItem51() As ToolStripMenuItem
        Return menuItem51
    End Function
    Friend Function GetMenuItem52() As ToolStripMenuItem
        Return menuItem52
    End Function
    Friend Function GetMenuItem66() As ToolStripMenuItem
        Return menuItem66
    End Function
    Friend Function GetMenuItem68() As ToolStripMenuItem
        Return menuItem68
    End Function
    Friend Function GetMenuItem69() As ToolStripMenuItem
        Return menuItem69
    End Function
    ''' <summary>
    ''' The three-digit numbers are part of the field names and are used exactly as they stand.
    ''' </summary>
    Friend Function GetMenuItem333() As ToolStripMenuItem
        Return menuItem333
    End Function
    Friend Function GetMenuItem352() As ToolStripMenuItem
        Return menuItem352
    End Function
    Friend Function GetMenuItem373() As ToolStripMenuItem
        Return menuItem373
    End Function
    Friend Function GetMenuItem443() As ToolStripMenuItem
        Return menuItem443
    End Function
    Friend Function GetMenuItem452() As ToolStripMenuItem
        Return menuItem452
    End Function
    Friend Function GetMenuItem473() As ToolStripMenuItem
        Return menuItem473
    End Function
    Friend Function GetMenuItem482() As ToolStripMenuItem
        Return menuItem482
    End Function
    Friend Function GetMenuItem492() As ToolStripMenuItem
        Return menuItem492
    End Function
    Friend Function GetMenuItem503() As ToolStripMenuItem
        Return menuItem503
    End Function
    Friend Function GetMenuItem532() As ToolStripMenuItem
        Return menuItem532
    End Function
    Friend Function GetMenuItem543() As ToolStripMenuItem
        Return menuItem543
    End Function
    Friend Function GetMenuItem552() As ToolStripMenuItem
        Return menuItem552
    End Function
    Friend Function GetMenuItem572() As ToolStripMenuItem
        Return menuItem572
    End Function
    ' The View item of the browsing window the link notices open.
    ' No text box of the main window takes the input focus from the animations window.
    Friend InputTextBox As TextBox
    ' The View item of the animations window.
    Friend Function GetThumbnailMenuItem() As ToolStripMenuItem
        ' The getter's name does not match the field: the item it returns is menuItem16.
        Return menuItem16
    End Function
    ' The parameter window's Julia boxes (Mandelbrot and Julia, Phoenix, Burning Ship, Nova),
    ' checked when the constant of such a kind is animated.
    Friend Function GetFirstKindItem() As CheckBox
        ' The chain AppHost.GetForms().GetMenuForm() is followed on every call, so the box
        ' returned belongs to whatever form GetMenuForm returns at that moment. Nothing is cached
        ' here.
        Return AppHost.GetForms().GetMenuForm().GetFormulaMenuItem1
    End Function
    Friend Function GetSecondKindItem() As CheckBox
        Return AppHost.GetForms().GetMenuForm().GetFormulaMenuItem2
    End Function
    Friend Function GetThirdKindItem() As CheckBox
        ' The numbering crosses here: GetThirdKindItem returns GetFormulaMenuItem4 and
        ' GetFourthKindItem returns GetFormulaMenuItem3. A caller matching kinds by number alone
        ' would get the other box.
        Return AppHost.GetForms().GetMenuForm().GetFormulaMenuItem4
    End Function
    Friend Function GetFourthKindItem() As CheckBox
        Return AppHost.GetForms().GetMenuForm().GetFormulaMenuItem3
    End Function

    ' Other names of ActiveChild, PreviousDocument, ChildTags, IsActiveDocumentUnchanged and
    ' ApplyLayoutMode.
    Friend Property ActiveView As FractalForm
        Get
            Return ActiveChild
        End Get
        Set(ByVal value As FractalForm)
            ' ActiveView is the only writable alias of ActiveChild here. A value set through it is
            ' seen at once through FractalView, Viewer and PreviewState, since all of them read
            ' the same field.
            ActiveChild = value
        End Set
    End Property
    Friend ReadOnly Property FractalView As FractalForm
        Get
            Return ActiveChild
        End Get
    End Property
    Friend ReadOnly Property Viewer As FractalForm
        Get
            Return ActiveChild
        End Get
    End Property
    Friend ReadOnly Property PreviewState As FractalForm
        Get
            Return ActiveChild
        End Get
    End Property
    Friend Property EditingView As FractalForm
        Get
            Return PreviousDocument
        End Get
        Set(ByVal value As FractalForm)
            ' EditingView is likewise the only writable alias of PreviousDocument, and
            ' ActiveFractal and Fractal read back whatever it stores. Changing PreviousDocument
            ' directly has the same effect.
            PreviousDocument = value
        End Set
    End Property
    Friend ReadOnly Property ActiveFractal As FractalForm
        Get
            Return PreviousDocument
        End Get
    End Property
    Friend ReadOnly Property Fractal As FractalForm
        Get
            Return PreviousDocument
        End Get
    End Property
    Friend Function UseSmoothing() As Boolean
        ' UseSmoothing and GetRenderOption both return IsActiveDocumentUnchanged(), so the two can
        ' never disagree when called at the same moment. Making one of them independent means
        ' giving it its own logic.
        Return IsActiveDocumentUnchanged()
    End Function
    Friend Function GetRenderOption() As Boolean
        Return IsActiveDocumentUnchanged()
    End Function
End Class
