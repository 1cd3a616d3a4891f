Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.mainMenu = New System.Windows.Forms.MenuStrip
        Me.menuDropDown9 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem66 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem70 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem71 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem22 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem33 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem322 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem64 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem332 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem513 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem523 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem82 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem9 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem102 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem112 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem342 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem12 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem13 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem35 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator4 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem14 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem362 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator5 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem152 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem372 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator6 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem162 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem38 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator7 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem17 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem392 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator8 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem182 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem40 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem192 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem20 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem21 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem222 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem412 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator1 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem232 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem242 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem252 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem422 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator2 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem262 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem272 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem282 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem43 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator3 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem292 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem30 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem31 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem442 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator58 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem553 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem573 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem563 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator72 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem73 = New System.Windows.Forms.ToolStripMenuItem
        Me.secondaryMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.primaryMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tertiaryMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.separator59 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem60 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem612 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem622 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem34 = New System.Windows.Forms.ToolStripMenuItem
        Me.quaternaryMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.senaryMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.septenaryMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.octonaryMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem54 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem11 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem10 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem552 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem25 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem42 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuSeparator64 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem62 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem63 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem712 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuSeparator31 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem57 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem32 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator11 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem562 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem06 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuSeparator35 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuDropDown13 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem36 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem37 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuSeparator38 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem28 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem19 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem18 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuSeparator33 = New System.Windows.Forms.ToolStripSeparator
        Me.menuDropDown20 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem572 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem02 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator20 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem273 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem283 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem59 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem293 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem302 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem263 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem01 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem682 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem582 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem692 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator70 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem03 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator04 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem05 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator12 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem452 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem462 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator10 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem472 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem48 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem49 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem502 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem512 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem522 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem53 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator9 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem542 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuDropDown17 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuDropDown49 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem212 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator25 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem223 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem233 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem243 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuDropDown22 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem07 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator08 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem09 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem122 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem132 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem142 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem153 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem163 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem172 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem183 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem193 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator102 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem113 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuSeparator53 = New System.Windows.Forms.ToolStripSeparator
        Me.checkMenuItem21 = New System.Windows.Forms.ToolStripMenuItem
        Me.checkMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuDropDown43 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem44 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem45 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem46 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuDropDown48 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem51 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem50 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem68 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuDropDown14 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem61 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuSeparator67 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem343 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem352 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuSeparator60 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem24 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem29 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem15 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem47 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuSeparator30 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem26 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem23 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem16 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem69 = New System.Windows.Forms.ToolStripMenuItem
        Me.nonaryMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.menuDropDown1 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem333 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem443 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator46 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem543 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem473 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem482 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem532 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem492 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator45 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem503 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator64 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem632 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem52 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem373 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator43 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem382 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem393 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem402 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem413 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem423 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuSeparator59 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuSeparator40 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem39 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem41 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem27 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem312 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem323 = New System.Windows.Forms.ToolStripMenuItem
        Me.mainSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.denaryMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.duodenaryMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.trailingSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.undenaryMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem55 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem56 = New System.Windows.Forms.ToolStripMenuItem
        Me.quinaryMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItem652 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator66 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem65 = New System.Windows.Forms.ToolStripMenuItem
        Me.separator67 = New System.Windows.Forms.ToolStripSeparator
        Me.menuItem58 = New System.Windows.Forms.ToolStripMenuItem
        Me.refreshTimer36 = New System.Windows.Forms.Timer(Me._components)
        Me.mainMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu
        '
        resources.ApplyResources(Me.mainMenu, StringDecoder.GetText(-671514936))
        Me.mainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuDropDown9, Me.menuDropDown13, Me.menuDropDown17, Me.menuDropDown43, Me.menuDropDown48, Me.menuDropDown14, Me.menuDropDown1, Me.menuItem312, Me.menuItem55})
        Me.mainMenu.MdiWindowListItem = Me.menuDropDown1
        Me.mainMenu.Name = StringDecoder.GetText(-671514936)
        '
        'menuDropDown9
        '
        resources.ApplyResources(Me.menuDropDown9, StringDecoder.GetText(-671514918))
        Me.menuDropDown9.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem66, Me.menuItem8, Me.menuSeparator7, Me.menuItem34, Me.quaternaryMenuItem, Me.menuItem54, Me.menuSeparator5, Me.menuItem11, Me.menuItem10, Me.menuItem552, Me.menuItem25, Me.menuItem42, Me.menuSeparator64, Me.menuItem62, Me.menuItem63, Me.menuItem712, Me.menuSeparator31, Me.menuItem57, Me.menuItem32, Me.separator11, Me.menuItem562, Me.menuItem06, Me.menuSeparator35, Me.menuItem6})
        Me.menuDropDown9.Name = StringDecoder.GetText(-671514918)
        '
        'menuItem66
        '
        resources.ApplyResources(Me.menuItem66, StringDecoder.GetText(-671515092))
        Me.menuItem66.Name = StringDecoder.GetText(-671515092)
        '
        'menuItem8
        '
        resources.ApplyResources(Me.menuItem8, StringDecoder.GetText(-671515135))
        Me.menuItem8.DoubleClickEnabled = True
        Me.menuItem8.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem70, Me.menuItem4, Me.menuItem82, Me.menuItem12, Me.menuItem192, Me.separator58, Me.menuItem553, Me.separator59, Me.menuItem60})
        Me.menuItem8.Name = StringDecoder.GetText(-671515135)
        '
        'menuItem70
        '
        resources.ApplyResources(Me.menuItem70, StringDecoder.GetText(-671515114))
        Me.menuItem70.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem71, Me.menuItem22, Me.menuItem33, Me.menuItem322})
        Me.menuItem70.Name = StringDecoder.GetText(-671515114)
        '
        'menuItem71
        '
        resources.ApplyResources(Me.menuItem71, StringDecoder.GetText(-671515022))
        Me.menuItem71.Name = StringDecoder.GetText(-671515022)
        '
        'menuItem22
        '
        resources.ApplyResources(Me.menuItem22, StringDecoder.GetText(-671515055))
        Me.menuItem22.Name = StringDecoder.GetText(-671515055)
        '
        'menuItem33
        '
        resources.ApplyResources(Me.menuItem33, StringDecoder.GetText(-671516241))
        Me.menuItem33.Name = StringDecoder.GetText(-671516241)
        '
        'menuItem322
        '
        resources.ApplyResources(Me.menuItem322, StringDecoder.GetText(-671516281))
        Me.menuItem322.Name = StringDecoder.GetText(-671516281)
        '
        'menuItem4
        '
        resources.ApplyResources(Me.menuItem4, StringDecoder.GetText(-671516258))
        Me.menuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem5, Me.menuItem64, Me.menuItem7, Me.menuItem332, Me.menuItem513, Me.menuItem523})
        Me.menuItem4.Name = StringDecoder.GetText(-671516258)
        '
        'menuItem5
        '
        resources.ApplyResources(Me.menuItem5, StringDecoder.GetText(-671516167))
        Me.menuItem5.Name = StringDecoder.GetText(-671516167)
        '
        'menuItem64
        '
        resources.ApplyResources(Me.menuItem64, StringDecoder.GetText(-671516206))
        Me.menuItem64.Name = StringDecoder.GetText(-671516206)
        '
        'menuItem7
        '
        resources.ApplyResources(Me.menuItem7, StringDecoder.GetText(-671516370))
        Me.menuItem7.Name = StringDecoder.GetText(-671516370)
        '
        'menuItem332
        '
        resources.ApplyResources(Me.menuItem332, StringDecoder.GetText(-671516405))
        Me.menuItem332.Name = StringDecoder.GetText(-671516405)
        '
        'menuItem513
        '
        resources.ApplyResources(Me.menuItem513, StringDecoder.GetText(-671516313))
        Me.menuItem513.Name = StringDecoder.GetText(-671516313)
        '
        'menuItem523
        '
        resources.ApplyResources(Me.menuItem523, StringDecoder.GetText(-671516349))
        Me.menuItem523.Name = StringDecoder.GetText(-671516349)
        '
        'menuItem82
        '
        resources.ApplyResources(Me.menuItem82, StringDecoder.GetText(-671516322))
        Me.menuItem82.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem9, Me.menuItem102, Me.menuItem112, Me.menuItem342})
        Me.menuItem82.Name = StringDecoder.GetText(-671516322)
        '
        'menuItem9
        '
        resources.ApplyResources(Me.menuItem9, StringDecoder.GetText(-671516483))
        Me.menuItem9.Name = StringDecoder.GetText(-671516483)
        '
        'menuItem102
        '
        resources.ApplyResources(Me.menuItem102, StringDecoder.GetText(-671516518))
        Me.menuItem102.Name = StringDecoder.GetText(-671516518)
        '
        'menuItem112
        '
        resources.ApplyResources(Me.menuItem112, StringDecoder.GetText(-671516422))
        Me.menuItem112.Name = StringDecoder.GetText(-671516422)
        '
        'menuItem342
        '
        resources.ApplyResources(Me.menuItem342, StringDecoder.GetText(-671516453))
        Me.menuItem342.Name = StringDecoder.GetText(-671516453)
        '
        'menuItem12
        '
        resources.ApplyResources(Me.menuItem12, StringDecoder.GetText(-671516613))
        Me.menuItem12.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem13, Me.menuItem35, Me.separator4, Me.menuItem14, Me.menuItem362, Me.separator5, Me.menuItem152, Me.menuItem372, Me.separator6, Me.menuItem162, Me.menuItem38, Me.separator7, Me.menuItem17, Me.menuItem392, Me.separator8, Me.menuItem182, Me.menuItem40})
        Me.menuItem12.Name = StringDecoder.GetText(-671516613)
        '
        'menuItem13
        '
        resources.ApplyResources(Me.menuItem13, StringDecoder.GetText(-671516658))
        Me.menuItem13.Name = StringDecoder.GetText(-671516658)
        '
        'menuItem35
        '
        resources.ApplyResources(Me.menuItem35, StringDecoder.GetText(-671516567))
        Me.menuItem35.Name = StringDecoder.GetText(-671516567)
        '
        'separator4
        '
        resources.ApplyResources(Me.separator4, StringDecoder.GetText(-671516605))
        Me.separator4.Name = StringDecoder.GetText(-671516605)
        '
        'menuItem14
        '
        resources.ApplyResources(Me.menuItem14, StringDecoder.GetText(-671516580))
        Me.menuItem14.Name = StringDecoder.GetText(-671516580)
        '
        'menuItem362
        '
        resources.ApplyResources(Me.menuItem362, StringDecoder.GetText(-671515721))
        Me.menuItem362.Name = StringDecoder.GetText(-671515721)
        '
        'separator5
        '
        resources.ApplyResources(Me.separator5, StringDecoder.GetText(-671515759))
        Me.separator5.Name = StringDecoder.GetText(-671515759)
        '
        'menuItem152
        '
        resources.ApplyResources(Me.menuItem152, StringDecoder.GetText(-671515670))
        Me.menuItem152.Name = StringDecoder.GetText(-671515670)
        '
        'menuItem372
        '
        resources.ApplyResources(Me.menuItem372, StringDecoder.GetText(-671515708))
        Me.menuItem372.Name = StringDecoder.GetText(-671515708)
        '
        'separator6
        '
        resources.ApplyResources(Me.separator6, StringDecoder.GetText(-671515871))
        Me.separator6.Name = StringDecoder.GetText(-671515871)
        '
        'menuItem162
        '
        resources.ApplyResources(Me.menuItem162, StringDecoder.GetText(-671515846))
        Me.menuItem162.Name = StringDecoder.GetText(-671515846)
        '
        'menuItem38
        '
        resources.ApplyResources(Me.menuItem38, StringDecoder.GetText(-671515880))
        Me.menuItem38.Name = StringDecoder.GetText(-671515880)
        '
        'separator7
        '
        resources.ApplyResources(Me.separator7, StringDecoder.GetText(-671515783))
        Me.separator7.Name = StringDecoder.GetText(-671515783)
        '
        'menuItem17
        '
        resources.ApplyResources(Me.menuItem17, StringDecoder.GetText(-671515822))
        Me.menuItem17.Name = StringDecoder.GetText(-671515822)
        '
        'menuItem392
        '
        resources.ApplyResources(Me.menuItem392, StringDecoder.GetText(-671515985))
        Me.menuItem392.Name = StringDecoder.GetText(-671515985)
        '
        'separator8
        '
        resources.ApplyResources(Me.separator8, StringDecoder.GetText(-671516021))
        Me.separator8.Name = StringDecoder.GetText(-671516021)
        '
        'menuItem182
        '
        resources.ApplyResources(Me.menuItem182, StringDecoder.GetText(-671515932))
        Me.menuItem182.Name = StringDecoder.GetText(-671515932)
        '
        'menuItem40
        '
        resources.ApplyResources(Me.menuItem40, StringDecoder.GetText(-671515965))
        Me.menuItem40.Name = StringDecoder.GetText(-671515965)
        '
        'menuItem192
        '
        resources.ApplyResources(Me.menuItem192, StringDecoder.GetText(-671516127))
        Me.menuItem192.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem20, Me.menuItem21, Me.menuItem222, Me.menuItem412, Me.separator1, Me.menuItem232, Me.menuItem242, Me.menuItem252, Me.menuItem422, Me.separator2, Me.menuItem262, Me.menuItem272, Me.menuItem282, Me.menuItem43, Me.separator3, Me.menuItem292, Me.menuItem30, Me.menuItem31, Me.menuItem442})
        Me.menuItem192.Name = StringDecoder.GetText(-671516127)
        '
        'menuItem20
        '
        resources.ApplyResources(Me.menuItem20, StringDecoder.GetText(-671516105))
        Me.menuItem20.Name = StringDecoder.GetText(-671516105)
        '
        'menuItem21
        '
        resources.ApplyResources(Me.menuItem21, StringDecoder.GetText(-671516146))
        Me.menuItem21.Name = StringDecoder.GetText(-671516146)
        '
        'menuItem222
        '
        resources.ApplyResources(Me.menuItem222, StringDecoder.GetText(-671516056))
        Me.menuItem222.Name = StringDecoder.GetText(-671516056)
        '
        'menuItem412
        '
        resources.ApplyResources(Me.menuItem412, StringDecoder.GetText(-671516093))
        Me.menuItem412.Name = StringDecoder.GetText(-671516093)
        '
        'separator1
        '
        resources.ApplyResources(Me.separator1, StringDecoder.GetText(-671516067))
        Me.separator1.Name = StringDecoder.GetText(-671516067)
        '
        'menuItem232
        '
        resources.ApplyResources(Me.menuItem232, StringDecoder.GetText(-671517258))
        Me.menuItem232.Name = StringDecoder.GetText(-671517258)
        '
        'menuItem242
        '
        resources.ApplyResources(Me.menuItem242, StringDecoder.GetText(-671517295))
        Me.menuItem242.Name = StringDecoder.GetText(-671517295)
        '
        'menuItem252
        '
        resources.ApplyResources(Me.menuItem252, StringDecoder.GetText(-671517205))
        Me.menuItem252.Name = StringDecoder.GetText(-671517205)
        '
        'menuItem422
        '
        resources.ApplyResources(Me.menuItem422, StringDecoder.GetText(-671517246))
        Me.menuItem422.Name = StringDecoder.GetText(-671517246)
        '
        'separator2
        '
        resources.ApplyResources(Me.separator2, StringDecoder.GetText(-671517220))
        Me.separator2.Name = StringDecoder.GetText(-671517220)
        '
        'menuItem262
        '
        resources.ApplyResources(Me.menuItem262, StringDecoder.GetText(-671517383))
        Me.menuItem262.Name = StringDecoder.GetText(-671517383)
        '
        'menuItem272
        '
        resources.ApplyResources(Me.menuItem272, StringDecoder.GetText(-671517421))
        Me.menuItem272.Name = StringDecoder.GetText(-671517421)
        '
        'menuItem282
        '
        resources.ApplyResources(Me.menuItem282, StringDecoder.GetText(-671517332))
        Me.menuItem282.Name = StringDecoder.GetText(-671517332)
        '
        'menuItem43
        '
        resources.ApplyResources(Me.menuItem43, StringDecoder.GetText(-671517370))
        Me.menuItem43.Name = StringDecoder.GetText(-671517370)
        '
        'separator3
        '
        resources.ApplyResources(Me.separator3, StringDecoder.GetText(-671517533))
        Me.separator3.Name = StringDecoder.GetText(-671517533)
        '
        'menuItem292
        '
        resources.ApplyResources(Me.menuItem292, StringDecoder.GetText(-671517508))
        Me.menuItem292.Name = StringDecoder.GetText(-671517508)
        '
        'menuItem30
        '
        resources.ApplyResources(Me.menuItem30, StringDecoder.GetText(-671517546))
        Me.menuItem30.Name = StringDecoder.GetText(-671517546)
        '
        'menuItem31
        '
        resources.ApplyResources(Me.menuItem31, StringDecoder.GetText(-671517453))
        Me.menuItem31.Name = StringDecoder.GetText(-671517453)
        '
        'menuItem442
        '
        resources.ApplyResources(Me.menuItem442, StringDecoder.GetText(-671517491))
        Me.menuItem442.Name = StringDecoder.GetText(-671517491)
        '
        'separator58
        '
        resources.ApplyResources(Me.separator58, StringDecoder.GetText(-671517658))
        Me.separator58.Name = StringDecoder.GetText(-671517658)
        '
        'menuItem553
        '
        resources.ApplyResources(Me.menuItem553, StringDecoder.GetText(-671517693))
        Me.menuItem553.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem573, Me.menuItem563, Me.separator72, Me.menuItem73, Me.secondaryMenuItem, Me.primaryMenuItem, Me.tertiaryMenuItem})
        Me.menuItem553.Name = StringDecoder.GetText(-671517693)
        '
        'menuItem573
        '
        resources.ApplyResources(Me.menuItem573, StringDecoder.GetText(-671517666))
        Me.menuItem573.Name = StringDecoder.GetText(-671517666)
        '
        'menuItem563
        '
        resources.ApplyResources(Me.menuItem563, StringDecoder.GetText(-671517625))
        Me.menuItem563.Name = StringDecoder.GetText(-671517625)
        '
        'separator72
        '
        resources.ApplyResources(Me.separator72, StringDecoder.GetText(-671516753))
        Me.separator72.Name = StringDecoder.GetText(-671516753)
        '
        'menuItem73
        '
        resources.ApplyResources(Me.menuItem73, StringDecoder.GetText(-671516792))
        Me.menuItem73.Name = StringDecoder.GetText(-671516792)
        '
        'secondaryMenuItem
        '
        resources.ApplyResources(Me.secondaryMenuItem, StringDecoder.GetText(-671516679))
        Me.secondaryMenuItem.Name = StringDecoder.GetText(-671516679)
        '
        'primaryMenuItem
        '
        resources.ApplyResources(Me.primaryMenuItem, StringDecoder.GetText(-671516879))
        Me.primaryMenuItem.Name = StringDecoder.GetText(-671516879)
        '
        'tertiaryMenuItem
        '
        resources.ApplyResources(Me.tertiaryMenuItem, StringDecoder.GetText(-671516831))
        Me.tertiaryMenuItem.Name = StringDecoder.GetText(-671516831)
        '
        'separator59
        '
        resources.ApplyResources(Me.separator59, StringDecoder.GetText(-671516840))
        Me.separator59.Name = StringDecoder.GetText(-671516840)
        '
        'menuItem60
        '
        resources.ApplyResources(Me.menuItem60, StringDecoder.GetText(-671517003))
        Me.menuItem60.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem612, Me.menuItem622})
        Me.menuItem60.Name = StringDecoder.GetText(-671517003)
        '
        'menuItem612
        '
        resources.ApplyResources(Me.menuItem612, StringDecoder.GetText(-671517039))
        Me.menuItem612.Name = StringDecoder.GetText(-671517039)
        '
        'menuItem622
        '
        resources.ApplyResources(Me.menuItem622, StringDecoder.GetText(-671516948))
        Me.menuItem622.Name = StringDecoder.GetText(-671516948)
        '
        'menuSeparator7
        '
        resources.ApplyResources(Me.menuSeparator7, StringDecoder.GetText(-671516977))
        Me.menuSeparator7.Name = StringDecoder.GetText(-671516977)
        '
        'menuItem34
        '
        resources.ApplyResources(Me.menuItem34, StringDecoder.GetText(-671517143))
        Me.menuItem34.Name = StringDecoder.GetText(-671517143)
        '
        'quaternaryMenuItem
        '
        resources.ApplyResources(Me.quaternaryMenuItem, StringDecoder.GetText(-671517182))
        Me.quaternaryMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.senaryMenuItem, Me.septenaryMenuItem, Me.octonaryMenuItem})
        Me.quaternaryMenuItem.Name = StringDecoder.GetText(-671517182)
        '
        'senaryMenuItem
        '
        resources.ApplyResources(Me.senaryMenuItem, StringDecoder.GetText(-671517084))
        Me.senaryMenuItem.Name = StringDecoder.GetText(-671517084)
        '
        'septenaryMenuItem
        '
        resources.ApplyResources(Me.septenaryMenuItem, StringDecoder.GetText(-671517110))
        Me.septenaryMenuItem.Name = StringDecoder.GetText(-671517110)
        '
        'octonaryMenuItem
        '
        resources.ApplyResources(Me.octonaryMenuItem, StringDecoder.GetText(-671518285))
        Me.octonaryMenuItem.Name = StringDecoder.GetText(-671518285)
        '
        'menuItem54
        '
        resources.ApplyResources(Me.menuItem54, StringDecoder.GetText(-671518312))
        Me.menuItem54.Name = StringDecoder.GetText(-671518312)
        '
        'menuSeparator5
        '
        resources.ApplyResources(Me.menuSeparator5, StringDecoder.GetText(-671518219))
        Me.menuSeparator5.Name = StringDecoder.GetText(-671518219)
        '
        'menuItem11
        '
        resources.ApplyResources(Me.menuItem11, StringDecoder.GetText(-671518257))
        Me.menuItem11.Name = StringDecoder.GetText(-671518257)
        '
        'menuItem10
        '
        resources.ApplyResources(Me.menuItem10, StringDecoder.GetText(-671518421))
        Me.menuItem10.Name = StringDecoder.GetText(-671518421)
        '
        'menuItem552
        '
        resources.ApplyResources(Me.menuItem552, StringDecoder.GetText(-671518462))
        Me.menuItem552.Name = StringDecoder.GetText(-671518462)
        '
        'menuItem25
        '
        resources.ApplyResources(Me.menuItem25, StringDecoder.GetText(-671518434))
        Me.menuItem25.Name = StringDecoder.GetText(-671518434)
        '
        'menuItem42
        '
        resources.ApplyResources(Me.menuItem42, StringDecoder.GetText(-671518343))
        Me.menuItem42.Name = StringDecoder.GetText(-671518343)
        '
        'menuSeparator64
        '
        resources.ApplyResources(Me.menuSeparator64, StringDecoder.GetText(-671518379))
        Me.menuSeparator64.Name = StringDecoder.GetText(-671518379)
        '
        'menuItem62
        '
        resources.ApplyResources(Me.menuItem62, StringDecoder.GetText(-671518546))
        Me.menuItem62.Name = StringDecoder.GetText(-671518546)
        '
        'menuItem63
        '
        resources.ApplyResources(Me.menuItem63, StringDecoder.GetText(-671518578))
        Me.menuItem63.Name = StringDecoder.GetText(-671518578)
        '
        'menuItem712
        '
        resources.ApplyResources(Me.menuItem712, StringDecoder.GetText(-671518482))
        Me.menuItem712.Name = StringDecoder.GetText(-671518482)
        '
        'menuSeparator31
        '
        resources.ApplyResources(Me.menuSeparator31, StringDecoder.GetText(-671518504))
        Me.menuSeparator31.Name = StringDecoder.GetText(-671518504)
        '
        'menuItem57
        '
        resources.ApplyResources(Me.menuItem57, StringDecoder.GetText(-671518670))
        Me.menuItem57.Name = StringDecoder.GetText(-671518670)
        '
        'menuItem32
        '
        resources.ApplyResources(Me.menuItem32, StringDecoder.GetText(-671518700))
        Me.menuItem32.Name = StringDecoder.GetText(-671518700)
        '
        'separator11
        '
        resources.ApplyResources(Me.separator11, StringDecoder.GetText(-671518603))
        Me.separator11.Name = StringDecoder.GetText(-671518603)
        '
        'menuItem562
        '
        resources.ApplyResources(Me.menuItem562, StringDecoder.GetText(-671518642))
        Me.menuItem562.Name = StringDecoder.GetText(-671518642)
        '
        'menuItem06
        '
        resources.ApplyResources(Me.menuItem06, StringDecoder.GetText(-671517780))
        Me.menuItem06.Name = StringDecoder.GetText(-671517780)
        '
        'menuSeparator35
        '
        resources.ApplyResources(Me.menuSeparator35, StringDecoder.GetText(-671517818))
        Me.menuSeparator35.Name = StringDecoder.GetText(-671517818)
        '
        'menuItem6
        '
        resources.ApplyResources(Me.menuItem6, StringDecoder.GetText(-671517728))
        Me.menuItem6.Name = StringDecoder.GetText(-671517728)
        '
        'menuDropDown13
        '
        resources.ApplyResources(Me.menuDropDown13, StringDecoder.GetText(-671517707))
        Me.menuDropDown13.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem36, Me.menuItem37, Me.menuSeparator38, Me.menuItem28, Me.menuItem19, Me.menuItem18, Me.menuSeparator33, Me.menuDropDown20, Me.menuItem572, Me.separator12, Me.menuItem452})
        Me.menuDropDown13.Name = StringDecoder.GetText(-671517707)
        '
        'menuItem36
        '
        resources.ApplyResources(Me.menuItem36, StringDecoder.GetText(-671517756))
        Me.menuItem36.Name = StringDecoder.GetText(-671517756)
        '
        'menuItem37
        '
        resources.ApplyResources(Me.menuItem37, StringDecoder.GetText(-671517734))
        Me.menuItem37.Name = StringDecoder.GetText(-671517734)
        '
        'menuSeparator38
        '
        resources.ApplyResources(Me.menuSeparator38, StringDecoder.GetText(-671517903))
        Me.menuSeparator38.Name = StringDecoder.GetText(-671517903)
        '
        'menuItem28
        '
        resources.ApplyResources(Me.menuItem28, StringDecoder.GetText(-671517941))
        Me.menuItem28.Name = StringDecoder.GetText(-671517941)
        '
        'menuItem19
        '
        resources.ApplyResources(Me.menuItem19, StringDecoder.GetText(-671517851))
        Me.menuItem19.Name = StringDecoder.GetText(-671517851)
        '
        'menuItem18
        '
        resources.ApplyResources(Me.menuItem18, StringDecoder.GetText(-671517831))
        Me.menuItem18.Name = StringDecoder.GetText(-671517831)
        '
        'menuSeparator33
        '
        resources.ApplyResources(Me.menuSeparator33, StringDecoder.GetText(-671517865))
        Me.menuSeparator33.Name = StringDecoder.GetText(-671517865)
        '
        'menuDropDown20
        '
        resources.ApplyResources(Me.menuDropDown20, StringDecoder.GetText(-671518031))
        Me.menuDropDown20.Name = StringDecoder.GetText(-671518031)
        '
        'menuItem572
        '
        resources.ApplyResources(Me.menuItem572, StringDecoder.GetText(-671518070))
        Me.menuItem572.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem02, Me.separator20, Me.menuItem273, Me.menuItem283, Me.menuItem59, Me.menuItem293, Me.menuItem302, Me.menuItem263, Me.menuItem01, Me.menuItem682, Me.menuItem582, Me.menuItem692, Me.separator70, Me.menuItem03, Me.separator04, Me.menuItem05})
        Me.menuItem572.Name = StringDecoder.GetText(-671518070)
        '
        'menuItem02
        '
        resources.ApplyResources(Me.menuItem02, StringDecoder.GetText(-671517972))
        Me.menuItem02.Name = StringDecoder.GetText(-671517972)
        '
        'separator20
        '
        resources.ApplyResources(Me.separator20, StringDecoder.GetText(-671517996))
        Me.separator20.Name = StringDecoder.GetText(-671517996)
        '
        'menuItem273
        '
        resources.ApplyResources(Me.menuItem273, StringDecoder.GetText(-671518159))
        Me.menuItem273.Name = StringDecoder.GetText(-671518159)
        '
        'menuItem283
        '
        resources.ApplyResources(Me.menuItem283, StringDecoder.GetText(-671518179))
        Me.menuItem283.Name = StringDecoder.GetText(-671518179)
        '
        'menuItem59
        '
        resources.ApplyResources(Me.menuItem59, StringDecoder.GetText(-671518137))
        Me.menuItem59.Name = StringDecoder.GetText(-671518137)
        '
        'menuItem293
        '
        resources.ApplyResources(Me.menuItem293, StringDecoder.GetText(-671527507))
        Me.menuItem293.Name = StringDecoder.GetText(-671527507)
        '
        'menuItem302
        '
        resources.ApplyResources(Me.menuItem302, StringDecoder.GetText(-671527530))
        Me.menuItem302.Name = StringDecoder.GetText(-671527530)
        '
        'menuItem263
        '
        resources.ApplyResources(Me.menuItem263, StringDecoder.GetText(-671527485))
        Me.menuItem263.Name = StringDecoder.GetText(-671527485)
        '
        'menuItem01
        '
        resources.ApplyResources(Me.menuItem01, StringDecoder.GetText(-671527639))
        Me.menuItem01.Name = StringDecoder.GetText(-671527639)
        '
        'menuItem682
        '
        resources.ApplyResources(Me.menuItem682, StringDecoder.GetText(-671527661))
        Me.menuItem682.Name = StringDecoder.GetText(-671527661)
        '
        'menuItem582
        '
        resources.ApplyResources(Me.menuItem582, StringDecoder.GetText(-671527556))
        Me.menuItem582.Name = StringDecoder.GetText(-671527556)
        '
        'menuItem692
        '
        resources.ApplyResources(Me.menuItem692, StringDecoder.GetText(-671527769))
        Me.menuItem692.Name = StringDecoder.GetText(-671527769)
        '
        'separator70
        '
        resources.ApplyResources(Me.separator70, StringDecoder.GetText(-671527794))
        Me.separator70.Name = StringDecoder.GetText(-671527794)
        '
        'menuItem03
        '
        resources.ApplyResources(Me.menuItem03, StringDecoder.GetText(-671527701))
        Me.menuItem03.Name = StringDecoder.GetText(-671527701)
        '
        'separator04
        '
        resources.ApplyResources(Me.separator04, StringDecoder.GetText(-671527725))
        Me.separator04.Name = StringDecoder.GetText(-671527725)
        '
        'menuItem05
        '
        resources.ApplyResources(Me.menuItem05, StringDecoder.GetText(-671527892))
        Me.menuItem05.Name = StringDecoder.GetText(-671527892)
        '
        'separator12
        '
        resources.ApplyResources(Me.separator12, StringDecoder.GetText(-671527907))
        Me.separator12.Name = StringDecoder.GetText(-671527907)
        '
        'menuItem452
        '
        resources.ApplyResources(Me.menuItem452, StringDecoder.GetText(-671527818))
        Me.menuItem452.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem462, Me.separator10, Me.menuItem472, Me.menuItem48, Me.menuItem49, Me.menuItem502, Me.menuItem512, Me.menuItem522, Me.menuItem53, Me.separator9, Me.menuItem542})
        Me.menuItem452.Name = StringDecoder.GetText(-671527818)
        '
        'menuItem462
        '
        resources.ApplyResources(Me.menuItem462, StringDecoder.GetText(-671527861))
        Me.menuItem462.Name = StringDecoder.GetText(-671527861)
        '
        'separator10
        '
        resources.ApplyResources(Me.separator10, StringDecoder.GetText(-671527001))
        Me.separator10.Name = StringDecoder.GetText(-671527001)
        '
        'menuItem472
        '
        resources.ApplyResources(Me.menuItem472, StringDecoder.GetText(-671527040))
        Me.menuItem472.Name = StringDecoder.GetText(-671527040)
        '
        'menuItem48
        '
        resources.ApplyResources(Me.menuItem48, StringDecoder.GetText(-671527012))
        Me.menuItem48.Name = StringDecoder.GetText(-671527012)
        '
        'menuItem49
        '
        resources.ApplyResources(Me.menuItem49, StringDecoder.GetText(-671526920))
        Me.menuItem49.Name = StringDecoder.GetText(-671526920)
        '
        'menuItem502
        '
        resources.ApplyResources(Me.menuItem502, StringDecoder.GetText(-671526956))
        Me.menuItem502.Name = StringDecoder.GetText(-671526956)
        '
        'menuItem512
        '
        resources.ApplyResources(Me.menuItem512, StringDecoder.GetText(-671527120))
        Me.menuItem512.Name = StringDecoder.GetText(-671527120)
        '
        'menuItem522
        '
        resources.ApplyResources(Me.menuItem522, StringDecoder.GetText(-671527156))
        Me.menuItem522.Name = StringDecoder.GetText(-671527156)
        '
        'menuItem53
        '
        resources.ApplyResources(Me.menuItem53, StringDecoder.GetText(-671527064))
        Me.menuItem53.Name = StringDecoder.GetText(-671527064)
        '
        'separator9
        '
        resources.ApplyResources(Me.separator9, StringDecoder.GetText(-671527100))
        Me.separator9.Name = StringDecoder.GetText(-671527100)
        '
        'menuItem542
        '
        resources.ApplyResources(Me.menuItem542, StringDecoder.GetText(-671527263))
        Me.menuItem542.Name = StringDecoder.GetText(-671527263)
        '
        'menuDropDown17
        '
        resources.ApplyResources(Me.menuDropDown17, StringDecoder.GetText(-671527295))
        Me.menuDropDown17.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuDropDown49, Me.menuDropDown22, Me.menuSeparator53, Me.checkMenuItem21, Me.checkMenuItem4})
        Me.menuDropDown17.Name = StringDecoder.GetText(-671527295)
        '
        'menuDropDown49
        '
        resources.ApplyResources(Me.menuDropDown49, StringDecoder.GetText(-671527278))
        Me.menuDropDown49.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem212, Me.separator25, Me.menuItem223, Me.menuItem233, Me.menuItem243})
        Me.menuDropDown49.Name = StringDecoder.GetText(-671527278)
        '
        'menuItem212
        '
        resources.ApplyResources(Me.menuItem212, StringDecoder.GetText(-671527178))
        Me.menuItem212.Name = StringDecoder.GetText(-671527178)
        '
        'separator25
        '
        resources.ApplyResources(Me.separator25, StringDecoder.GetText(-671527201))
        Me.separator25.Name = StringDecoder.GetText(-671527201)
        '
        'menuItem223
        '
        resources.ApplyResources(Me.menuItem223, StringDecoder.GetText(-671527368))
        Me.menuItem223.Name = StringDecoder.GetText(-671527368)
        '
        'menuItem233
        '
        resources.ApplyResources(Me.menuItem233, StringDecoder.GetText(-671527327))
        Me.menuItem233.Name = StringDecoder.GetText(-671527327)
        '
        'menuItem243
        '
        resources.ApplyResources(Me.menuItem243, StringDecoder.GetText(-671527354))
        Me.menuItem243.Name = StringDecoder.GetText(-671527354)
        '
        'menuDropDown22
        '
        resources.ApplyResources(Me.menuDropDown22, StringDecoder.GetText(-671528529))
        Me.menuDropDown22.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem07, Me.separator08, Me.menuItem09, Me.menuItem122, Me.menuItem132, Me.menuItem142, Me.menuItem153, Me.menuItem163, Me.menuItem172, Me.menuItem183, Me.menuItem193, Me.separator102, Me.menuItem113})
        Me.menuDropDown22.Name = StringDecoder.GetText(-671528529)
        '
        'menuItem07
        '
        resources.ApplyResources(Me.menuItem07, StringDecoder.GetText(-671528558))
        Me.menuItem07.Name = StringDecoder.GetText(-671528558)
        '
        'separator08
        '
        resources.ApplyResources(Me.separator08, StringDecoder.GetText(-671528511))
        Me.separator08.Name = StringDecoder.GetText(-671528511)
        '
        'menuItem09
        '
        resources.ApplyResources(Me.menuItem09, StringDecoder.GetText(-671528486))
        Me.menuItem09.Name = StringDecoder.GetText(-671528486)
        '
        'menuItem122
        '
        resources.ApplyResources(Me.menuItem122, StringDecoder.GetText(-671528698))
        Me.menuItem122.Name = StringDecoder.GetText(-671528698)
        '
        'menuItem132
        '
        resources.ApplyResources(Me.menuItem132, StringDecoder.GetText(-671528589))
        Me.menuItem132.Name = StringDecoder.GetText(-671528589)
        '
        'menuItem142
        '
        resources.ApplyResources(Me.menuItem142, StringDecoder.GetText(-671528610))
        Me.menuItem142.Name = StringDecoder.GetText(-671528610)
        '
        'menuItem153
        '
        resources.ApplyResources(Me.menuItem153, StringDecoder.GetText(-671528821))
        Me.menuItem153.Name = StringDecoder.GetText(-671528821)
        '
        'menuItem163
        '
        resources.ApplyResources(Me.menuItem163, StringDecoder.GetText(-671528713))
        Me.menuItem163.Name = StringDecoder.GetText(-671528713)
        '
        'menuItem172
        '
        resources.ApplyResources(Me.menuItem172, StringDecoder.GetText(-671528928))
        Me.menuItem172.Name = StringDecoder.GetText(-671528928)
        '
        'menuItem183
        '
        resources.ApplyResources(Me.menuItem183, StringDecoder.GetText(-671528947))
        Me.menuItem183.Name = StringDecoder.GetText(-671528947)
        '
        'menuItem193
        '
        resources.ApplyResources(Me.menuItem193, StringDecoder.GetText(-671528837))
        Me.menuItem193.Name = StringDecoder.GetText(-671528837)
        '
        'separator102
        '
        resources.ApplyResources(Me.separator102, StringDecoder.GetText(-671528024))
        Me.separator102.Name = StringDecoder.GetText(-671528024)
        '
        'menuItem113
        '
        resources.ApplyResources(Me.menuItem113, StringDecoder.GetText(-671528059))
        Me.menuItem113.Name = StringDecoder.GetText(-671528059)
        '
        'menuSeparator53
        '
        resources.ApplyResources(Me.menuSeparator53, StringDecoder.GetText(-671527943))
        Me.menuSeparator53.Name = StringDecoder.GetText(-671527943)
        '
        'checkMenuItem21
        '
        resources.ApplyResources(Me.checkMenuItem21, StringDecoder.GetText(-671527982))
        Me.checkMenuItem21.CheckOnClick = True
        Me.checkMenuItem21.Name = StringDecoder.GetText(-671527982)
        '
        'checkMenuItem4
        '
        resources.ApplyResources(Me.checkMenuItem4, StringDecoder.GetText(-671528135))
        Me.checkMenuItem4.CheckOnClick = True
        Me.checkMenuItem4.Name = StringDecoder.GetText(-671528135)
        '
        'menuDropDown43
        '
        resources.ApplyResources(Me.menuDropDown43, StringDecoder.GetText(-671528163))
        Me.menuDropDown43.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem44, Me.menuItem45, Me.menuItem46})
        Me.menuDropDown43.Name = StringDecoder.GetText(-671528163)
        '
        'menuItem44
        '
        resources.ApplyResources(Me.menuItem44, StringDecoder.GetText(-671528073))
        Me.menuItem44.Name = StringDecoder.GetText(-671528073)
        '
        'menuItem45
        '
        resources.ApplyResources(Me.menuItem45, StringDecoder.GetText(-671528113))
        Me.menuItem45.Name = StringDecoder.GetText(-671528113)
        '
        'menuItem46
        '
        resources.ApplyResources(Me.menuItem46, StringDecoder.GetText(-671528281))
        Me.menuItem46.Name = StringDecoder.GetText(-671528281)
        '
        'menuDropDown48
        '
        resources.ApplyResources(Me.menuDropDown48, StringDecoder.GetText(-671528257))
        Me.menuDropDown48.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem51, Me.menuItem50, Me.menuItem68})
        Me.menuDropDown48.Name = StringDecoder.GetText(-671528257)
        '
        'menuItem51
        '
        resources.ApplyResources(Me.menuItem51, StringDecoder.GetText(-671528303))
        Me.menuItem51.Name = StringDecoder.GetText(-671528303)
        '
        'menuItem50
        '
        resources.ApplyResources(Me.menuItem50, StringDecoder.GetText(-671528215))
        Me.menuItem50.Name = StringDecoder.GetText(-671528215)
        '
        'menuItem68
        '
        resources.ApplyResources(Me.menuItem68, StringDecoder.GetText(-671528254))
        Me.menuItem68.Name = StringDecoder.GetText(-671528254)
        '
        'menuDropDown14
        '
        resources.ApplyResources(Me.menuDropDown14, StringDecoder.GetText(-671528416))
        Me.menuDropDown14.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem61, Me.menuSeparator67, Me.menuItem343, Me.menuItem352, Me.menuSeparator60, Me.menuItem24, Me.menuItem29, Me.menuItem15, Me.menuItem47, Me.menuSeparator30, Me.menuItem26, Me.menuItem23, Me.menuItem16, Me.menuItem69, Me.nonaryMenuItem})
        Me.menuDropDown14.Name = StringDecoder.GetText(-671528416)
        '
        'menuItem61
        '
        resources.ApplyResources(Me.menuItem61, StringDecoder.GetText(-671528402))
        Me.menuItem61.Name = StringDecoder.GetText(-671528402)
        '
        'menuSeparator67
        '
        resources.ApplyResources(Me.menuSeparator67, StringDecoder.GetText(-671528437))
        Me.menuSeparator67.Name = StringDecoder.GetText(-671528437)
        '
        'menuItem343
        '
        resources.ApplyResources(Me.menuItem343, StringDecoder.GetText(-671528348))
        Me.menuItem343.Name = StringDecoder.GetText(-671528348)
        '
        'menuItem352
        '
        resources.ApplyResources(Me.menuItem352, StringDecoder.GetText(-671528382))
        Me.menuItem352.Name = StringDecoder.GetText(-671528382)
        '
        'menuSeparator60
        '
        resources.ApplyResources(Me.menuSeparator60, StringDecoder.GetText(-671529566))
        Me.menuSeparator60.Name = StringDecoder.GetText(-671529566)
        '
        'menuItem24
        '
        resources.ApplyResources(Me.menuItem24, StringDecoder.GetText(-671529537))
        Me.menuItem24.Name = StringDecoder.GetText(-671529537)
        '
        'menuItem29
        '
        resources.ApplyResources(Me.menuItem29, StringDecoder.GetText(-671529577))
        Me.menuItem29.Name = StringDecoder.GetText(-671529577)
        '
        'menuItem15
        '
        resources.ApplyResources(Me.menuItem15, StringDecoder.GetText(-671529489))
        Me.menuItem15.Name = StringDecoder.GetText(-671529489)
        '
        'menuItem47
        '
        resources.ApplyResources(Me.menuItem47, StringDecoder.GetText(-671529530))
        Me.menuItem47.Name = StringDecoder.GetText(-671529530)
        '
        'menuSeparator30
        '
        resources.ApplyResources(Me.menuSeparator30, StringDecoder.GetText(-671529696))
        Me.menuSeparator30.Name = StringDecoder.GetText(-671529696)
        '
        'menuItem26
        '
        resources.ApplyResources(Me.menuItem26, StringDecoder.GetText(-671529670))
        Me.menuItem26.Name = StringDecoder.GetText(-671529670)
        '
        'menuItem23
        '
        resources.ApplyResources(Me.menuItem23, StringDecoder.GetText(-671529705))
        Me.menuItem23.Name = StringDecoder.GetText(-671529705)
        '
        'menuItem16
        '
        resources.ApplyResources(Me.menuItem16, StringDecoder.GetText(-671529613))
        Me.menuItem16.Name = StringDecoder.GetText(-671529613)
        '
        'menuItem69
        '
        resources.ApplyResources(Me.menuItem69, StringDecoder.GetText(-671529656))
        Me.menuItem69.Name = StringDecoder.GetText(-671529656)
        '
        'nonaryMenuItem
        '
        resources.ApplyResources(Me.nonaryMenuItem, StringDecoder.GetText(-671529820))
        Me.nonaryMenuItem.Name = StringDecoder.GetText(-671529820)
        '
        'menuDropDown1
        '
        resources.ApplyResources(Me.menuDropDown1, StringDecoder.GetText(-671529795))
        Me.menuDropDown1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem333, Me.menuItem52, Me.menuSeparator59, Me.menuItem2, Me.menuItem3, Me.menuSeparator40, Me.menuItem39, Me.menuItem41, Me.menuItem27})
        Me.menuDropDown1.Name = StringDecoder.GetText(-671529795)
        '
        'menuItem333
        '
        resources.ApplyResources(Me.menuItem333, StringDecoder.GetText(-671529841))
        Me.menuItem333.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem443, Me.separator46, Me.menuItem543, Me.menuItem473, Me.menuItem482, Me.menuItem532, Me.menuItem492, Me.separator45, Me.menuItem503, Me.separator64, Me.menuItem632})
        Me.menuItem333.Name = StringDecoder.GetText(-671529841)
        '
        'menuItem443
        '
        resources.ApplyResources(Me.menuItem443, StringDecoder.GetText(-671529752))
        Me.menuItem443.Name = StringDecoder.GetText(-671529752)
        '
        'separator46
        '
        resources.ApplyResources(Me.separator46, StringDecoder.GetText(-671529778))
        Me.separator46.Name = StringDecoder.GetText(-671529778)
        '
        'menuItem543
        '
        resources.ApplyResources(Me.menuItem543, StringDecoder.GetText(-671529941))
        Me.menuItem543.Name = StringDecoder.GetText(-671529941)
        '
        'menuItem473
        '
        resources.ApplyResources(Me.menuItem473, StringDecoder.GetText(-671529974))
        Me.menuItem473.Name = StringDecoder.GetText(-671529974)
        '
        'menuItem482
        '
        resources.ApplyResources(Me.menuItem482, StringDecoder.GetText(-671529875))
        Me.menuItem482.Name = StringDecoder.GetText(-671529875)
        '
        'menuItem532
        '
        resources.ApplyResources(Me.menuItem532, StringDecoder.GetText(-671529908))
        Me.menuItem532.Name = StringDecoder.GetText(-671529908)
        '
        'menuItem492
        '
        resources.ApplyResources(Me.menuItem492, StringDecoder.GetText(-671529041))
        Me.menuItem492.Name = StringDecoder.GetText(-671529041)
        '
        'separator45
        '
        resources.ApplyResources(Me.separator45, StringDecoder.GetText(-671529074))
        Me.separator45.Name = StringDecoder.GetText(-671529074)
        '
        'menuItem503
        '
        resources.ApplyResources(Me.menuItem503, StringDecoder.GetText(-671528981))
        Me.menuItem503.Name = StringDecoder.GetText(-671528981)
        '
        'separator64
        '
        resources.ApplyResources(Me.separator64, StringDecoder.GetText(-671529009))
        Me.separator64.Name = StringDecoder.GetText(-671529009)
        '
        'menuItem632
        '
        resources.ApplyResources(Me.menuItem632, StringDecoder.GetText(-671529176))
        Me.menuItem632.Name = StringDecoder.GetText(-671529176)
        '
        'menuItem52
        '
        resources.ApplyResources(Me.menuItem52, StringDecoder.GetText(-671529197))
        Me.menuItem52.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem373, Me.separator43, Me.menuItem382, Me.menuItem393, Me.menuItem402, Me.menuItem413, Me.menuItem423})
        Me.menuItem52.Name = StringDecoder.GetText(-671529197)
        '
        'menuItem373
        '
        resources.ApplyResources(Me.menuItem373, StringDecoder.GetText(-671529097))
        Me.menuItem373.Name = StringDecoder.GetText(-671529097)
        '
        'separator43
        '
        resources.ApplyResources(Me.separator43, StringDecoder.GetText(-671529310))
        Me.separator43.Name = StringDecoder.GetText(-671529310)
        '
        'menuItem382
        '
        resources.ApplyResources(Me.menuItem382, StringDecoder.GetText(-671529281))
        Me.menuItem382.Name = StringDecoder.GetText(-671529281)
        '
        'menuItem393
        '
        resources.ApplyResources(Me.menuItem393, StringDecoder.GetText(-671529316))
        Me.menuItem393.Name = StringDecoder.GetText(-671529316)
        '
        'menuItem402
        '
        resources.ApplyResources(Me.menuItem402, StringDecoder.GetText(-671529217))
        Me.menuItem402.Name = StringDecoder.GetText(-671529217)
        '
        'menuItem413
        '
        resources.ApplyResources(Me.menuItem413, StringDecoder.GetText(-671529250))
        Me.menuItem413.Name = StringDecoder.GetText(-671529250)
        '
        'menuItem423
        '
        resources.ApplyResources(Me.menuItem423, StringDecoder.GetText(-671529471))
        Me.menuItem423.Name = StringDecoder.GetText(-671529471)
        '
        'menuSeparator59
        '
        resources.ApplyResources(Me.menuSeparator59, StringDecoder.GetText(-671529446))
        Me.menuSeparator59.Name = StringDecoder.GetText(-671529446)
        '
        'menuItem2
        '
        resources.ApplyResources(Me.menuItem2, StringDecoder.GetText(-671529356))
        Me.menuItem2.Name = StringDecoder.GetText(-671529356)
        '
        'menuItem3
        '
        resources.ApplyResources(Me.menuItem3, StringDecoder.GetText(-671529397))
        Me.menuItem3.Name = StringDecoder.GetText(-671529397)
        '
        'menuSeparator40
        '
        resources.ApplyResources(Me.menuSeparator40, StringDecoder.GetText(-671530584))
        Me.menuSeparator40.Name = StringDecoder.GetText(-671530584)
        '
        'menuItem39
        '
        resources.ApplyResources(Me.menuItem39, StringDecoder.GetText(-671530622))
        Me.menuItem39.Name = StringDecoder.GetText(-671530622)
        '
        'menuItem41
        '
        resources.ApplyResources(Me.menuItem41, StringDecoder.GetText(-671530593))
        Me.menuItem41.Name = StringDecoder.GetText(-671530593)
        '
        'menuItem27
        '
        resources.ApplyResources(Me.menuItem27, StringDecoder.GetText(-671530504))
        Me.menuItem27.Name = StringDecoder.GetText(-671530504)
        '
        'menuItem312
        '
        resources.ApplyResources(Me.menuItem312, StringDecoder.GetText(-671530544))
        Me.menuItem312.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem323, Me.mainSeparator, Me.denaryMenuItem, Me.duodenaryMenuItem, Me.trailingSeparator, Me.undenaryMenuItem})
        Me.menuItem312.Name = StringDecoder.GetText(-671530544)
        '
        'menuItem323
        '
        resources.ApplyResources(Me.menuItem323, StringDecoder.GetText(-671530712))
        Me.menuItem323.Name = StringDecoder.GetText(-671530712)
        '
        'mainSeparator
        '
        resources.ApplyResources(Me.mainSeparator, StringDecoder.GetText(-671530745))
        Me.mainSeparator.Name = StringDecoder.GetText(-671530745)
        '
        'denaryMenuItem
        '
        resources.ApplyResources(Me.denaryMenuItem, StringDecoder.GetText(-671530656))
        Me.denaryMenuItem.Name = StringDecoder.GetText(-671530656)
        '
        'duodenaryMenuItem
        '
        resources.ApplyResources(Me.duodenaryMenuItem, StringDecoder.GetText(-671530688))
        Me.duodenaryMenuItem.Name = StringDecoder.GetText(-671530688)
        '
        'trailingSeparator
        '
        resources.ApplyResources(Me.trailingSeparator, StringDecoder.GetText(-671530658))
        Me.trailingSeparator.Name = StringDecoder.GetText(-671530658)
        '
        'undenaryMenuItem
        '
        resources.ApplyResources(Me.undenaryMenuItem, StringDecoder.GetText(-671530821))
        Me.undenaryMenuItem.Name = StringDecoder.GetText(-671530821)
        '
        'menuItem55
        '
        resources.ApplyResources(Me.menuItem55, StringDecoder.GetText(-671530854))
        Me.menuItem55.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItem56, Me.quinaryMenuItem, Me.menuItem652, Me.separator66, Me.menuItem65, Me.separator67, Me.menuItem58})
        Me.menuItem55.Name = StringDecoder.GetText(-671530854)
        '
        'menuItem56
        '
        resources.ApplyResources(Me.menuItem56, StringDecoder.GetText(-671530774))
        Me.menuItem56.Name = StringDecoder.GetText(-671530774)
        '
        'quinaryMenuItem
        '
        resources.ApplyResources(Me.quinaryMenuItem, StringDecoder.GetText(-671530811))
        Me.quinaryMenuItem.Name = StringDecoder.GetText(-671530811)
        '
        'menuItem652
        '
        resources.ApplyResources(Me.menuItem652, StringDecoder.GetText(-671530954))
        Me.menuItem652.Name = StringDecoder.GetText(-671530954)
        '
        'separator66
        '
        resources.ApplyResources(Me.separator66, StringDecoder.GetText(-671530991))
        Me.separator66.Name = StringDecoder.GetText(-671530991)
        '
        'menuItem65
        '
        resources.ApplyResources(Me.menuItem65, StringDecoder.GetText(-671530902))
        Me.menuItem65.Name = StringDecoder.GetText(-671530902)
        '
        'separator67
        '
        resources.ApplyResources(Me.separator67, StringDecoder.GetText(-671530939))
        Me.separator67.Name = StringDecoder.GetText(-671530939)
        '
        'menuItem58
        '
        resources.ApplyResources(Me.menuItem58, StringDecoder.GetText(-671530914))
        Me.menuItem58.Name = StringDecoder.GetText(-671530914)
        '
        'MainForm
        '
        resources.ApplyResources(Me, StringDecoder.GetText(-671535206))
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.mainMenu)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.mainMenu
        Me.Name = StringDecoder.GetText(-671530060)
        Me.TransparencyKey = System.Drawing.Color.White
        Me.mainMenu.ResumeLayout(False)
        Me.mainMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private _components As System.ComponentModel.IContainer
    Friend WithEvents mainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents menuDropDown9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem66 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem70 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem71 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem22 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem33 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem322 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem64 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem332 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem513 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem523 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem82 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem102 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem112 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem342 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem35 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem362 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem152 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem372 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem162 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem38 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem392 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem182 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem40 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem192 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem222 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem412 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem232 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem242 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem252 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem422 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem262 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem272 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem282 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem43 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem292 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem31 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem442 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator58 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem553 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem573 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem563 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator72 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem73 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents secondaryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents primaryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tertiaryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator59 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem60 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem612 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem622 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem34 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents quaternaryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents senaryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents septenaryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents octonaryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem54 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem552 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem42 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeparator64 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem62 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem63 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem712 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem57 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem32 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem562 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem06 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeparator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuDropDown13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem36 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem37 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeparator38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem28 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuDropDown20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem572 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem02 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem273 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem283 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem59 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem293 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem302 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem263 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem682 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem582 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem692 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator70 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem03 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator04 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem05 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem452 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem462 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem472 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem48 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem49 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem502 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem512 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem522 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem53 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem542 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuDropDown17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuDropDown49 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem212 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem223 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem233 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem243 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuDropDown22 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem07 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator08 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem122 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem132 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem142 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem153 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem163 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem172 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem183 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem193 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator102 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem113 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeparator53 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents checkMenuItem21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents checkMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuDropDown43 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem44 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem45 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem46 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuDropDown48 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem51 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem68 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuDropDown14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem61 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeparator67 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem343 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem352 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeparator60 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem24 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem29 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem47 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem26 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem23 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem69 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents nonaryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuDropDown1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem333 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem443 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator46 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem543 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem473 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem482 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem532 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem492 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator45 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem503 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator64 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem632 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem52 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem373 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator43 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem382 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem393 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem402 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem413 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem423 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeparator59 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSeparator40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem39 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem41 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem27 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem312 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem323 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mainSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents denaryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents duodenaryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents trailingSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents undenaryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem55 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem56 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents quinaryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItem652 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator66 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem65 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator67 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItem58 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents refreshTimer36 As System.Windows.Forms.Timer
End Class
