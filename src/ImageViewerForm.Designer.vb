Partial Friend NotInheritable Class ImageViewerForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents _constantRTab As System.Windows.Forms.TabPage
    Friend WithEvents _juliaMapTab As System.Windows.Forms.TabPage
    Friend WithEvents _taskGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _decimalTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents _decimalLabel As System.Windows.Forms.Label
    Friend WithEvents _resetValuesButton As System.Windows.Forms.Button
    Friend WithEvents _saveMapDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents _generalTasksGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _zExpIncrementScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents _zExpIncrementLabel As System.Windows.Forms.Label
    Friend WithEvents _zExpIncrementButton As System.Windows.Forms.Button
    Friend WithEvents _zoomScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents _iterateScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents _zoomLabel As System.Windows.Forms.Label
    Friend WithEvents _zoomButton As System.Windows.Forms.Button
    Friend WithEvents _iterateLabel As System.Windows.Forms.Label
    Friend WithEvents _iterateButton As System.Windows.Forms.Button
    Friend WithEvents _zIncrementGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _imagZIncrementLabel As System.Windows.Forms.Label
    Friend WithEvents _realZIncrementScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents _realZIncrementLabel As System.Windows.Forms.Label
    Friend WithEvents _imagZIncrementScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents _zIncrementButton As System.Windows.Forms.Button
    Friend WithEvents _cIncrementGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _imagCIncrementLabel As System.Windows.Forms.Label
    Friend WithEvents _realCIncrementScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents _realCIncrementLabel As System.Windows.Forms.Label
    Friend WithEvents _imagCIncrementScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents _cIncrementButton As System.Windows.Forms.Button
    Friend WithEvents _dIncrementGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _imagDIncrementLabel As System.Windows.Forms.Label
    Friend WithEvents _dIncrementButton As System.Windows.Forms.Button
    Friend WithEvents _realDIncrementLabel As System.Windows.Forms.Label
    Friend WithEvents _imagDIncrementScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents _realDIncrementScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents _rIncrementGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _imagRIncrementLabel As System.Windows.Forms.Label
    Friend WithEvents _rIncrementButton As System.Windows.Forms.Button
    Friend WithEvents _realRIncrementLabel As System.Windows.Forms.Label
    Friend WithEvents _imagRIncrementScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents _realRIncrementScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents _juliaMapGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _juliaMapScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents _juliaMapLabel As System.Windows.Forms.Label
    Friend WithEvents _juliaMapButton As System.Windows.Forms.Button
    Friend WithEvents _progressPreview As System.Windows.Forms.PictureBox
    Friend WithEvents _saveImageButton As System.Windows.Forms.Button
    Friend WithEvents _taskProgressLabel As System.Windows.Forms.Label
    Friend WithEvents _fitJuliasCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _discardButton As System.Windows.Forms.Button
    Friend WithEvents _squareLabel As System.Windows.Forms.Label
    Friend WithEvents _taskImageList As System.Windows.Forms.ImageList
    Friend WithEvents _rotationScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents _rotationLabel As System.Windows.Forms.Label
    Friend WithEvents _rotationButton As System.Windows.Forms.Button
    Friend WithEvents _trapTab As System.Windows.Forms.TabPage
    Friend WithEvents _trapSizeGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _trapSizeButton As System.Windows.Forms.Button
    Friend WithEvents _trapSizeLabel As System.Windows.Forms.Label
    Friend WithEvents _trapSizeScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents _combinedTab As System.Windows.Forms.TabPage
    Friend WithEvents _combinedButton As System.Windows.Forms.Button
    Friend WithEvents _combinedTaskList As System.Windows.Forms.ListView
    Friend WithEvents _typeColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents _valuesColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents _actionColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents _selectAllCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _tyIncrementLabel As System.Windows.Forms.Label
    Friend WithEvents _txIncrementScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents _txIncrementLabel As System.Windows.Forms.Label
    Friend WithEvents _tyIncrementScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents _trapShiftButton As System.Windows.Forms.Button
    Friend WithEvents _paletteShiftScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents _paletteShiftLabel As System.Windows.Forms.Label
    Friend WithEvents _paletteShiftButton As System.Windows.Forms.Button
    Friend WithEvents _rotationDecLabel As System.Windows.Forms.Label
    Friend WithEvents _zExpDecLabel As System.Windows.Forms.Label
    Friend WithEvents _imagZDecLabel As System.Windows.Forms.Label
    Friend WithEvents _realZDecLabel As System.Windows.Forms.Label
    Friend WithEvents _imagCDecLabel As System.Windows.Forms.Label
    Friend WithEvents _realCDecLabel As System.Windows.Forms.Label
    Friend WithEvents _imagDDecLabel As System.Windows.Forms.Label
    Friend WithEvents _realDDecLabel As System.Windows.Forms.Label
    Friend WithEvents _imagRDecLabel As System.Windows.Forms.Label
    Friend WithEvents _realRDecLabel As System.Windows.Forms.Label
    Friend WithEvents _tyDecLabel As System.Windows.Forms.Label
    Friend WithEvents _txDecLabel As System.Windows.Forms.Label
    Friend WithEvents _trapSizeDecLabel As System.Windows.Forms.Label

    ''' <summary>
    ''' Builds the tabs, their groups and the step controls, then connects the handlers. The
    ''' captions the code hides are read from the same resources and keys as ResetTabValues uses.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me._tabAreas = New TabControl() : Me._generalTab = New TabPage() : Me._centerXYTab = New TabPage()
        Me._initialZTab = New TabPage() : Me._constantCTab = New TabPage() : Me._constantDTab = New TabPage()
        Me._constantRTab = New TabPage() : Me._trapTab = New TabPage() : Me._combinedTab = New TabPage()
        Me._juliaMapTab = New TabPage() : Me._taskImageList = New ImageList(Me._components)
        Me._taskGroup = New GroupBox() : Me._decimalTrackBar = New TrackBar() : Me._decimalLabel = New Label()
        Me._resetValuesButton = New Button() : Me._saveMapDialog = New SaveFileDialog()
        Me._generalTasksGroup = New GroupBox()
        Me._zExpIncrementScroll = New HScrollBar() : Me._zExpIncrementLabel = New Label() : Me._zExpIncrementButton = New Button() : Me._zExpDecLabel = New Label()
        Me._zoomScroll = New HScrollBar() : Me._zoomLabel = New Label() : Me._zoomButton = New Button()
        Me._iterateScroll = New HScrollBar() : Me._iterateLabel = New Label() : Me._iterateButton = New Button()
        Me._rotationScroll = New HScrollBar() : Me._rotationLabel = New Label() : Me._rotationButton = New Button() : Me._rotationDecLabel = New Label()
        Me._paletteShiftScroll = New HScrollBar() : Me._paletteShiftLabel = New Label() : Me._paletteShiftButton = New Button()
        Me._centerXYGroup = New GroupBox() : Me._incrementXBar = New HScrollBar() : Me._incrementXLabel = New Label() : Me._incrementXDecLabel = New Label()
        Me._incrementYBar = New HScrollBar() : Me._incrementYLabel = New Label() : Me._incrementYDecLabel = New Label() : Me._centerXYButton = New Button()
        Me._zIncrementGroup = New GroupBox() : Me._realZIncrementScroll = New HScrollBar() : Me._realZIncrementLabel = New Label() : Me._realZDecLabel = New Label()
        Me._imagZIncrementScroll = New HScrollBar() : Me._imagZIncrementLabel = New Label() : Me._imagZDecLabel = New Label() : Me._zIncrementButton = New Button()
        Me._cIncrementGroup = New GroupBox() : Me._realCIncrementScroll = New HScrollBar() : Me._realCIncrementLabel = New Label() : Me._realCDecLabel = New Label()
        Me._imagCIncrementScroll = New HScrollBar() : Me._imagCIncrementLabel = New Label() : Me._imagCDecLabel = New Label() : Me._cIncrementButton = New Button()
        Me._dIncrementGroup = New GroupBox() : Me._realDIncrementScroll = New HScrollBar() : Me._realDIncrementLabel = New Label() : Me._realDDecLabel = New Label()
        Me._imagDIncrementScroll = New HScrollBar() : Me._imagDIncrementLabel = New Label() : Me._imagDDecLabel = New Label() : Me._dIncrementButton = New Button()
        Me._rIncrementGroup = New GroupBox() : Me._realRIncrementScroll = New HScrollBar() : Me._realRIncrementLabel = New Label() : Me._realRDecLabel = New Label()
        Me._imagRIncrementScroll = New HScrollBar() : Me._imagRIncrementLabel = New Label() : Me._imagRDecLabel = New Label() : Me._rIncrementButton = New Button()
        Me._trapSizeGroup = New GroupBox() : Me._trapSizeScroll = New HScrollBar() : Me._trapSizeLabel = New Label() : Me._trapSizeDecLabel = New Label() : Me._trapSizeButton = New Button()
        Me._txIncrementScroll = New HScrollBar() : Me._txIncrementLabel = New Label() : Me._txDecLabel = New Label()
        Me._tyIncrementScroll = New HScrollBar() : Me._tyIncrementLabel = New Label() : Me._tyDecLabel = New Label() : Me._trapShiftButton = New Button()
        Me._combinedTaskList = New ListView() : Me._typeColumn = New ColumnHeader() : Me._valuesColumn = New ColumnHeader() : Me._actionColumn = New ColumnHeader()
        Me._selectAllCheck = New CheckBox() : Me._combinedButton = New Button()
        Me._juliaMapGroup = New GroupBox() : Me._juliaMapScroll = New HScrollBar() : Me._juliaMapLabel = New Label() : Me._squareLabel = New Label()
        Me._fitJuliasCheck = New CheckBox() : Me._juliaMapButton = New Button() : Me._taskProgressLabel = New Label()
        Me._progressPreview = New PictureBox() : Me._saveImageButton = New Button() : Me._discardButton = New Button()
        Me.SuspendLayout()

        ' Tabs. Their names are compared by the code and their captions tell the rows of the
        ' combined list apart, so each page carries its own name as both.
        Dim pages As TabPage() = {Me._generalTab, Me._centerXYTab, Me._initialZTab, Me._constantCTab, Me._constantDTab, Me._constantRTab, Me._trapTab, Me._combinedTab, Me._juliaMapTab}
        Dim pageNames As String() = {"TabGeneral", "CentroTab", "TabInitial", "TabConstantC", "TabConstantD", "TabConstantR", "TabPage56", "TabPage61", "TabPage2"}
        For index As Integer = 0 To pages.Length - 1
            pages(index).Name = pageNames(index)
            pages(index).Text = pageNames(index)
            pages(index).Padding = New Padding(3)
        Next
        Me._taskImageList.ColorDepth = ColorDepth.Depth32Bit
        Me._taskImageList.ImageSize = New Size(16, 16)
        Me._tabAreas.ImageList = Me._taskImageList
        Me._tabAreas.Bounds = New Rectangle(4, 4, 470, 292)
        Me._tabAreas.TabPages.AddRange(pages)

        ' General: exponent, zoom, iterations, rotation and palette shift, one row each.
        Me._generalTasksGroup.Dock = DockStyle.Fill
        Dim generalRows As Control()() = {New Control() {Me._zExpIncrementLabel, Me._zExpIncrementScroll, Me._zExpIncrementButton, Me._zExpDecLabel},
                                          New Control() {Me._zoomLabel, Me._zoomScroll, Me._zoomButton, Nothing},
                                          New Control() {Me._iterateLabel, Me._iterateScroll, Me._iterateButton, Nothing},
                                          New Control() {Me._rotationLabel, Me._rotationScroll, Me._rotationButton, Me._rotationDecLabel},
                                          New Control() {Me._paletteShiftLabel, Me._paletteShiftScroll, Me._paletteShiftButton, Nothing}}
        For row As Integer = 0 To generalRows.Length - 1
            PlaceRow(Me._generalTasksGroup, generalRows(row), 14 + row * 40)
        Next
        Me._generalTab.Controls.Add(Me._generalTasksGroup)
        Me._zExpIncrementScroll.Minimum = -100 : Me._zExpIncrementScroll.Maximum = 100
        Me._rotationScroll.Minimum = -36000 : Me._rotationScroll.Maximum = 36000
        Me._zoomScroll.Minimum = -100 : Me._zoomScroll.Maximum = 100
        Me._iterateScroll.Minimum = -100 : Me._iterateScroll.Maximum = 100
        Me._paletteShiftScroll.Maximum = 256

        ' The two-part groups: a real and an imaginary bar with one button.
        PlacePair(Me._centerXYTab, Me._centerXYGroup, Me._incrementXLabel, Me._incrementXBar, Me._incrementXDecLabel, Me._incrementYLabel, Me._incrementYBar, Me._incrementYDecLabel, Me._centerXYButton)
        PlacePair(Me._initialZTab, Me._zIncrementGroup, Me._realZIncrementLabel, Me._realZIncrementScroll, Me._realZDecLabel, Me._imagZIncrementLabel, Me._imagZIncrementScroll, Me._imagZDecLabel, Me._zIncrementButton)
        PlacePair(Me._constantCTab, Me._cIncrementGroup, Me._realCIncrementLabel, Me._realCIncrementScroll, Me._realCDecLabel, Me._imagCIncrementLabel, Me._imagCIncrementScroll, Me._imagCDecLabel, Me._cIncrementButton)
        PlacePair(Me._constantDTab, Me._dIncrementGroup, Me._realDIncrementLabel, Me._realDIncrementScroll, Me._realDDecLabel, Me._imagDIncrementLabel, Me._imagDIncrementScroll, Me._imagDDecLabel, Me._dIncrementButton)
        PlacePair(Me._constantRTab, Me._rIncrementGroup, Me._realRIncrementLabel, Me._realRIncrementScroll, Me._realRDecLabel, Me._imagRIncrementLabel, Me._imagRIncrementScroll, Me._imagRDecLabel, Me._rIncrementButton)

        ' Trap: its size in one row, its centre as a pair below it, all in one group.
        PlaceRow(Me._trapSizeGroup, New Control() {Me._trapSizeLabel, Me._trapSizeScroll, Me._trapSizeButton, Me._trapSizeDecLabel}, 14)
        PlacePair(Me._trapTab, Me._trapSizeGroup, Me._txIncrementLabel, Me._txIncrementScroll, Me._txDecLabel, Me._tyIncrementLabel, Me._tyIncrementScroll, Me._tyDecLabel, Me._trapShiftButton, 54)

        ' Combined: the rows of every enabled animation, checked to run together.
        Me._typeColumn.Width = 120 : Me._valuesColumn.Width = 180 : Me._actionColumn.Width = 120
        Me._combinedTaskList.Columns.AddRange(New ColumnHeader() {Me._typeColumn, Me._valuesColumn, Me._actionColumn})
        Me._combinedTaskList.View = View.Details
        Me._combinedTaskList.CheckBoxes = True
        Me._combinedTaskList.FullRowSelect = True
        Me._combinedTaskList.SmallImageList = Me._taskImageList
        Me._combinedTaskList.Bounds = New Rectangle(4, 4, 452, 190)
        Me._selectAllCheck.Name = "CheckBox67" : Me._selectAllCheck.Text = Me._selectAllCheck.Name
        Me._selectAllCheck.Bounds = New Rectangle(6, 200, 150, 24)
        Me._combinedButton.Bounds = New Rectangle(366, 200, 90, 24)
        Me._combinedTab.Controls.AddRange(New Control() {Me._combinedTaskList, Me._selectAllCheck, Me._combinedButton})

        ' Julia map: tiles per side, the fit option, start, progress, preview, save and discard.
        Me._juliaMapGroup.Dock = DockStyle.Fill
        Me._juliaMapScroll.Minimum = 1 : Me._juliaMapScroll.Maximum = 100 : Me._juliaMapScroll.Value = 51
        Me._juliaMapLabel.AutoSize = True
        Me._juliaMapLabel.Location = New Point(8, 18)
        Me._juliaMapLabel.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515570), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671535314) & Me._juliaMapScroll.Value
        Me._squareLabel.AutoSize = True
        Me._juliaMapScroll.Bounds = New Rectangle(8, 40, 220, 17)
        Me._fitJuliasCheck.Name = "CheckBox49" : Me._fitJuliasCheck.Text = Me._fitJuliasCheck.Name
        Me._fitJuliasCheck.Bounds = New Rectangle(8, 64, 220, 24)
        Me._juliaMapButton.Bounds = New Rectangle(8, 94, 220, 24)
        Me._taskProgressLabel.Bounds = New Rectangle(8, 126, 220, 40)
        Me._taskProgressLabel.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515529), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671546041)
        Me._progressPreview.BorderStyle = BorderStyle.FixedSingle
        Me._progressPreview.Bounds = New Rectangle(264, 18, 180, 150)
        Me._saveImageButton.Name = "Button47" : Me._saveImageButton.Text = Me._saveImageButton.Name
        Me._saveImageButton.Bounds = New Rectangle(264, 174, 86, 24)
        Me._discardButton.Name = "Button50" : Me._discardButton.Text = Me._discardButton.Name
        Me._discardButton.Bounds = New Rectangle(358, 174, 86, 24)
        Me._juliaMapGroup.Controls.AddRange(New Control() {Me._squareLabel, Me._juliaMapLabel, Me._juliaMapScroll, Me._fitJuliasCheck, Me._juliaMapButton, Me._taskProgressLabel, Me._progressPreview, Me._saveImageButton, Me._discardButton})
        Me._juliaMapTab.Controls.Add(Me._juliaMapGroup)

        ' Every start button carries the idle caption that its handler compares with.
        For Each startButton As Button In New Button() {Me._zExpIncrementButton, Me._zoomButton, Me._iterateButton, Me._rotationButton, Me._paletteShiftButton, Me._centerXYButton, Me._zIncrementButton, Me._cIncrementButton, Me._dIncrementButton, Me._rIncrementButton, Me._trapSizeButton, Me._trapShiftButton, Me._combinedButton, Me._juliaMapButton}
            startButton.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)
            startButton.Enabled = False
        Next
        ' The labels start with the texts ResetTabValues gives them.
        Me._incrementXLabel.Text = StringDecoder.GetText(-671515334)
        Me._incrementYLabel.Text = StringDecoder.GetText(-671515384)
        For Each realLabel As Label In New Label() {Me._realZIncrementLabel, Me._realCIncrementLabel, Me._realDIncrementLabel, Me._realRIncrementLabel}
            realLabel.Text = StringDecoder.GetText(-671515370)
        Next
        For Each imagLabel As Label In New Label() {Me._imagZIncrementLabel, Me._imagCIncrementLabel, Me._imagDIncrementLabel, Me._imagRIncrementLabel}
            imagLabel.Text = StringDecoder.GetText(-671515292)
        Next
        Me._iterateLabel.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515278), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671546041)
        Me._zoomLabel.Text = StringDecoder.GetText(-671515162)
        Me._zExpIncrementLabel.Text = StringDecoder.GetText(-671515317)
        Me._rotationLabel.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515303), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671546041)
        Me._paletteShiftLabel.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515150), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671546041)
        Me._trapSizeLabel.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515473), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671546041)
        Me._txIncrementLabel.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515516), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671546041)
        Me._tyIncrementLabel.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515417), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671546041)

        ' The step trackbar, its label and the reset button under the tabs.
        Me._taskGroup.Bounds = New Rectangle(4, 300, 470, 76)
        Me._decimalLabel.Bounds = New Rectangle(8, 16, 340, 16)
        Me._decimalTrackBar.Bounds = New Rectangle(8, 34, 340, 36)
        Me._decimalTrackBar.Maximum = 2
        Me._resetValuesButton.Name = "Button6" : Me._resetValuesButton.Text = Me._resetValuesButton.Name
        Me._resetValuesButton.Bounds = New Rectangle(366, 36, 96, 24)
        Me._taskGroup.Controls.AddRange(New Control() {Me._decimalLabel, Me._decimalTrackBar, Me._resetValuesButton})

        Me.ClientSize = New Size(478, 380)
        Me.Controls.AddRange(New Control() {Me._tabAreas, Me._taskGroup})
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.Manual
        Me.Name = "ImageViewerForm"
        Me.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515261), LocalizationSettings._primaryCulture)

        AddHandler Me._decimalTrackBar.ValueChanged, AddressOf UpdateValueDisplay2
        AddHandler Me._resetValuesButton.Click, AddressOf ResetTabValues
        AddHandler Me._tabAreas.SelectedIndexChanged, AddressOf RefreshTabState
        AddHandler Me._combinedButton.Click, AddressOf RunFractalLoop
        AddHandler Me._combinedTaskList.ItemChecked, AddressOf HandleItemChecked
        AddHandler Me._selectAllCheck.CheckedChanged, AddressOf SelectAllItems
        AddHandler Me._rotationButton.Click, AddressOf OnRotateClick
        AddHandler Me._paletteShiftButton.Click, AddressOf OnZoomClick
        AddHandler Me._zExpIncrementButton.Click, AddressOf OnSpinClick
        AddHandler Me._centerXYButton.Click, AddressOf OnPanClick
        AddHandler Me._cIncrementButton.Click, AddressOf OnParameterAnimateClick
        AddHandler Me._dIncrementButton.Click, AddressOf OnShiftClick
        AddHandler Me._rIncrementButton.Click, AddressOf OnDriftClick
        AddHandler Me._zIncrementButton.Click, AddressOf OnSecondShiftClick
        AddHandler Me._iterateButton.Click, AddressOf OnIterationsClick
        AddHandler Me._juliaMapButton.Click, AddressOf OnExportClick
        AddHandler Me._trapSizeButton.Click, AddressOf OnZoomAnimateClick
        AddHandler Me._zoomButton.Click, AddressOf OnFitAnimateClick
        AddHandler Me._trapShiftButton.Click, AddressOf RunAnimation
        AddHandler Me._saveImageButton.Click, AddressOf SaveImage
        AddHandler Me._discardButton.Click, AddressOf ClearPreview
        AddHandler Me._zExpIncrementScroll.ValueChanged, AddressOf UpdateHorizontalLabel
        AddHandler Me._zoomScroll.ValueChanged, AddressOf UpdateOverlayPreview
        AddHandler Me._iterateScroll.ValueChanged, AddressOf UpdateAngleLabel
        AddHandler Me._realZIncrementScroll.ValueChanged, AddressOf UpdateSecondSliderLabel
        AddHandler Me._imagZIncrementScroll.ValueChanged, AddressOf UpdateFirstSliderLabel
        AddHandler Me._realCIncrementScroll.ValueChanged, AddressOf UpdateSixthSliderLabel
        AddHandler Me._imagCIncrementScroll.ValueChanged, AddressOf UpdateFifthSliderLabel
        AddHandler Me._imagDIncrementScroll.ValueChanged, AddressOf UpdateSeventhSliderLabel
        AddHandler Me._realDIncrementScroll.ValueChanged, AddressOf UpdateEighthSliderLabel
        AddHandler Me._imagRIncrementScroll.ValueChanged, AddressOf UpdateNinthSliderLabel
        AddHandler Me._realRIncrementScroll.ValueChanged, AddressOf UpdateTenthSliderLabel
        AddHandler Me._juliaMapScroll.ValueChanged, AddressOf UpdateValueDisplay
        AddHandler Me._rotationScroll.ValueChanged, AddressOf UpdateZoomLabel
        AddHandler Me._trapSizeScroll.ValueChanged, AddressOf UpdateHeadingSliderLabel
        AddHandler Me._txIncrementScroll.ValueChanged, AddressOf UpdateXOffsetLabel
        AddHandler Me._tyIncrementScroll.ValueChanged, AddressOf UpdateYOffsetLabel
        AddHandler Me._paletteShiftScroll.ValueChanged, AddressOf UpdateSkewLabel
        AddHandler Me._incrementXBar.ValueChanged, AddressOf UpdateFourthSliderLabel
        AddHandler Me._incrementYBar.ValueChanged, AddressOf UpdateThirdSliderLabel

        ' The General tab starts at step level _savedFirst; the change shows the step in the label.
        Me._decimalTrackBar.Value = _savedFirst
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Places one label, bar and button row (and the label's info mark, if any) at the given top
    ''' of the group.
    ''' </summary>
    Private Shared Sub PlaceRow(ByVal group As GroupBox, ByVal row As Control(), ByVal top As Integer)
        row(0).AutoSize = True
        row(0).Location = New Point(8, top)
        row(1).Bounds = New Rectangle(8, top + 16, 340, 17)
        row(2).Bounds = New Rectangle(358, top + 10, 90, 24)
        group.Controls.AddRange(New Control() {row(0), row(1), row(2)})
        If row(3) IsNot Nothing Then
            row(3).Bounds = New Rectangle(336, top, 12, 14)
            group.Controls.Add(row(3))
        End If
    End Sub

    ''' <summary>
    ''' Places a real and an imaginary bar with their labels and the group's button, below top, and
    ''' puts the group on its tab.
    ''' </summary>
    Private Shared Sub PlacePair(ByVal page As TabPage, ByVal group As GroupBox, ByVal realLabel As Label, ByVal realBar As HScrollBar, ByVal realDecLabel As Label,
                                 ByVal imagLabel As Label, ByVal imagBar As HScrollBar, ByVal imagDecLabel As Label, ByVal button As Button, Optional ByVal top As Integer = 0)
        PlaceRow(group, New Control() {realLabel, realBar, button, realDecLabel}, top + 14)
        PlaceRow(group, New Control() {imagLabel, imagBar, button, imagDecLabel}, top + 54)
        button.Top = top + 44
        group.Dock = DockStyle.Fill
        If Not page.Controls.Contains(group) Then page.Controls.Add(group)
    End Sub

    Friend Function GetButton6() As Button
        Return _resetValuesButton
    End Function
    Friend Function GetButton11() As Button
        Return _zExpIncrementButton
    End Function
    Friend Function GetButton15() As Button
        Return _zoomButton
    End Function
    Friend Function GetButton17() As Button
        Return _iterateButton
    End Function
    Friend Function GetButton23() As Button
        Return _zIncrementButton
    End Function
    Friend Function GetButton29() As Button
        Return _cIncrementButton
    End Function
    Friend Function GetButton32() As Button
        Return _dIncrementButton
    End Function
    Friend Function GetButton38() As Button
        Return _rIncrementButton
    End Function
    Friend Function GetButton45() As Button
        Return _juliaMapButton
    End Function
    Friend Function GetButton47() As Button
        Return _saveImageButton
    End Function
    Friend Function GetButton50() As Button
        Return _discardButton
    End Function
    Friend Function GetButton55() As Button
        Return _rotationButton
    End Function
    Friend Function GetButton58() As Button
        Return _trapSizeButton
    End Function
    Friend Function GetButton62() As Button
        Return _combinedButton
    End Function
    Friend Function GetButton72() As Button
        Return _trapShiftButton
    End Function
    Friend Function GetButton75() As Button
        Return _paletteShiftButton
    End Function
    Friend Function GetCentroTab() As TabPage
        Return _centerXYTab
    End Function
    Friend Function GetCheckBox49() As CheckBox
        Return _fitJuliasCheck
    End Function
    Friend Function GetCheckBox67() As CheckBox
        Return _selectAllCheck
    End Function
    Friend Function GetGroupBox8() As GroupBox
        Return _generalTasksGroup
    End Function
    Friend Function GetGroupBox18() As GroupBox
        Return _zIncrementGroup
    End Function
    Friend Function GetGroupBox24() As GroupBox
        Return _cIncrementGroup
    End Function
    Friend Function GetGroupBox30() As GroupBox
        Return _dIncrementGroup
    End Function
    Friend Function GetGroupBox36() As GroupBox
        Return _rIncrementGroup
    End Function
    Friend Function GetGroupBox42() As GroupBox
        Return _juliaMapGroup
    End Function
    Friend Function GetGroupBox57() As GroupBox
        Return _trapSizeGroup
    End Function
    Friend Function GetHScrollBar9() As HScrollBar
        Return _zExpIncrementScroll
    End Function
    Friend Function GetHScrollBar12() As HScrollBar
        Return _zoomScroll
    End Function
    Friend Function GetHScrollBar13() As HScrollBar
        Return _iterateScroll
    End Function
    Friend Function GetHScrollBar20() As HScrollBar
        Return _realZIncrementScroll
    End Function
    Friend Function GetHScrollBar22() As HScrollBar
        Return _imagZIncrementScroll
    End Function
    Friend Function GetHScrollBar26() As HScrollBar
        Return _realCIncrementScroll
    End Function
    Friend Function GetHScrollBar28() As HScrollBar
        Return _imagCIncrementScroll
    End Function
    Friend Function GetHScrollBar34() As HScrollBar
        Return _imagDIncrementScroll
    End Function
    Friend Function GetHScrollBar35() As HScrollBar
        Return _realDIncrementScroll
    End Function
    Friend Function GetHScrollBar40() As HScrollBar
        Return _imagRIncrementScroll
    End Function
    Friend Function GetHScrollBar41() As HScrollBar
        Return _realRIncrementScroll
    End Function
    Friend Function GetHScrollBar43() As HScrollBar
        Return _juliaMapScroll
    End Function
    Friend Function GetHScrollBar53() As HScrollBar
        Return _rotationScroll
    End Function
    Friend Function GetHScrollBar60() As HScrollBar
        Return _trapSizeScroll
    End Function
    Friend Function GetHScrollBar69() As HScrollBar
        Return _txIncrementScroll
    End Function
    Friend Function GetHScrollBar71() As HScrollBar
        Return _tyIncrementScroll
    End Function
    Friend Function GetHScrollBar73() As HScrollBar
        Return _paletteShiftScroll
    End Function
    Friend Function GetImageList52() As ImageList
        Return _taskImageList
    End Function
    Friend Function GetIncrementButton() As Button
        Return _centerXYButton
    End Function
    Friend Function GetIncrementXBar() As HScrollBar
        Return _incrementXBar
    End Function
    Friend Function GetIncrementXDecLabel() As Label
        Return _incrementXDecLabel
    End Function
    Friend Function GetIncrementXLabel() As Label
        Return _incrementXLabel
    End Function
    Friend Function GetIncrementYBar() As HScrollBar
        Return _incrementYBar
    End Function
    Friend Function GetIncrementYDecLabel() As Label
        Return _incrementYDecLabel
    End Function
    Friend Function GetIncrementYLabel() As Label
        Return _incrementYLabel
    End Function
    Friend Function GetLabel5() As Label
        Return _decimalLabel
    End Function
    Friend Function GetLabel10() As Label
        Return _zExpIncrementLabel
    End Function
    Friend Function GetLabel14() As Label
        Return _zoomLabel
    End Function
    Friend Function GetLabel16() As Label
        Return _iterateLabel
    End Function
    Friend Function GetLabel19() As Label
        Return _imagZIncrementLabel
    End Function
    Friend Function GetLabel21() As Label
        Return _realZIncrementLabel
    End Function
    Friend Function GetLabel25() As Label
        Return _imagCIncrementLabel
    End Function
    Friend Function GetLabel27() As Label
        Return _realCIncrementLabel
    End Function
    Friend Function GetLabel31() As Label
        Return _imagDIncrementLabel
    End Function
    Friend Function GetLabel33() As Label
        Return _realDIncrementLabel
    End Function
    Friend Function GetLabel37() As Label
        Return _imagRIncrementLabel
    End Function
    Friend Function GetLabel39() As Label
        Return _realRIncrementLabel
    End Function
    Friend Function GetLabel44() As Label
        Return _juliaMapLabel
    End Function
    Friend Function GetLabel48() As Label
        Return _taskProgressLabel
    End Function
    Friend Function GetLabel51() As Label
        Return _squareLabel
    End Function
    Friend Function GetLabel54() As Label
        Return _rotationLabel
    End Function
    Friend Function GetLabel59() As Label
        Return _trapSizeLabel
    End Function
    Friend Function GetLabel68() As Label
        Return _tyIncrementLabel
    End Function
    Friend Function GetLabel70() As Label
        Return _txIncrementLabel
    End Function
    Friend Function GetLabel74() As Label
        Return _paletteShiftLabel
    End Function
    Friend Function GetLabel76() As Label
        Return _rotationDecLabel
    End Function
    Friend Function GetLabel77() As Label
        Return _zExpDecLabel
    End Function
    Friend Function GetLabel78() As Label
        Return _imagZDecLabel
    End Function
    Friend Function GetLabel79() As Label
        Return _realZDecLabel
    End Function
    Friend Function GetLabel80() As Label
        Return _imagCDecLabel
    End Function
    Friend Function GetLabel81() As Label
        Return _realCDecLabel
    End Function
    Friend Function GetLabel82() As Label
        Return _imagDDecLabel
    End Function
    Friend Function GetLabel83() As Label
        Return _realDDecLabel
    End Function
    Friend Function GetLabel84() As Label
        Return _imagRDecLabel
    End Function
    Friend Function GetLabel85() As Label
        Return _realRDecLabel
    End Function
    Friend Function GetLabel86() As Label
        Return _tyDecLabel
    End Function
    Friend Function GetLabel87() As Label
        Return _txDecLabel
    End Function
    Friend Function GetLabel88() As Label
        Return _trapSizeDecLabel
    End Function
    Friend Function GetListView63() As ListView
        Return _combinedTaskList
    End Function
    Friend Function GetPictureBox46() As PictureBox
        Return _progressPreview
    End Function
    Friend Function GetTabAreas() As TabControl
        Return _tabAreas
    End Function
    Friend Function GetTabConstantC() As TabPage
        Return _constantCTab
    End Function
    Friend Function GetTabConstantD() As TabPage
        Return _constantDTab
    End Function
    Friend Function GetTabConstantR() As TabPage
        Return _constantRTab
    End Function
    Friend Function GetTabGeneral() As TabPage
        Return _generalTab
    End Function
    Friend Function GetTabInitial() As TabPage
        Return _initialZTab
    End Function
    Friend Function GetTabPage2() As TabPage
        Return _juliaMapTab
    End Function
    Friend Function GetTabPage56() As TabPage
        Return _trapTab
    End Function
    Friend Function GetTabPage61() As TabPage
        Return _combinedTab
    End Function
    Friend Function GetTrackBar4() As TrackBar
        Return _decimalTrackBar
    End Function
    Friend ReadOnly Property Button6 As Button
        Get
            Return _resetValuesButton
        End Get
    End Property
    Friend ReadOnly Property Button47 As Button
        Get
            Return _saveImageButton
        End Get
    End Property
    Friend ReadOnly Property Button50 As Button
        Get
            Return _discardButton
        End Get
    End Property
    Friend ReadOnly Property Button62 As Button
        Get
            Return _combinedButton
        End Get
    End Property
    Friend ReadOnly Property Button72 As Button
        Get
            Return _trapShiftButton
        End Get
    End Property
    Friend ReadOnly Property CentroTab As TabPage
        Get
            Return _centerXYTab
        End Get
    End Property
    Friend ReadOnly Property CheckBox67 As CheckBox
        Get
            Return _selectAllCheck
        End Get
    End Property
    Friend ReadOnly Property HScrollBar69 As HScrollBar
        Get
            Return _txIncrementScroll
        End Get
    End Property
    Friend ReadOnly Property HScrollBar71 As HScrollBar
        Get
            Return _tyIncrementScroll
        End Get
    End Property
    Friend ReadOnly Property IncrementXLabel As Label
        Get
            Return _incrementXLabel
        End Get
    End Property
    Friend ReadOnly Property IncrementYLabel As Label
        Get
            Return _incrementYLabel
        End Get
    End Property
    Friend ReadOnly Property Label5 As Label
        Get
            Return _decimalLabel
        End Get
    End Property
    Friend ReadOnly Property Label10 As Label
        Get
            Return _zExpIncrementLabel
        End Get
    End Property
    Friend ReadOnly Property Label14 As Label
        Get
            Return _zoomLabel
        End Get
    End Property
    Friend ReadOnly Property Label16 As Label
        Get
            Return _iterateLabel
        End Get
    End Property
    Friend ReadOnly Property Label19 As Label
        Get
            Return _imagZIncrementLabel
        End Get
    End Property
    Friend ReadOnly Property Label21 As Label
        Get
            Return _realZIncrementLabel
        End Get
    End Property
    Friend ReadOnly Property Label25 As Label
        Get
            Return _imagCIncrementLabel
        End Get
    End Property
    Friend ReadOnly Property Label27 As Label
        Get
            Return _realCIncrementLabel
        End Get
    End Property
    Friend ReadOnly Property Label31 As Label
        Get
            Return _imagDIncrementLabel
        End Get
    End Property
    Friend ReadOnly Property Label33 As Label
        Get
            Return _realDIncrementLabel
        End Get
    End Property
    Friend ReadOnly Property Label37 As Label
        Get
            Return _imagRIncrementLabel
        End Get
    End Property
    Friend ReadOnly Property Label39 As Label
        Get
            Return _realRIncrementLabel
        End Get
    End Property
    Friend ReadOnly Property Label48 As Label
        Get
            Return _taskProgressLabel
        End Get
    End Property
    Friend ReadOnly Property Label54 As Label
        Get
            Return _rotationLabel
        End Get
    End Property
    Friend ReadOnly Property Label59 As Label
        Get
            Return _trapSizeLabel
        End Get
    End Property
    Friend ReadOnly Property Label68 As Label
        Get
            Return _tyIncrementLabel
        End Get
    End Property
    Friend ReadOnly Property Label70 As Label
        Get
            Return _txIncrementLabel
        End Get
    End Property
    Friend ReadOnly Property Label74 As Label
        Get
            Return _paletteShiftLabel
        End Get
    End Property
    Friend ReadOnly Property ListView63 As ListView
        Get
            Return _combinedTaskList
        End Get
    End Property
    Friend ReadOnly Property PictureBox46 As PictureBox
        Get
            Return _progressPreview
        End Get
    End Property
    Friend ReadOnly Property SaveFileDialog7 As SaveFileDialog
        Get
            Return _saveMapDialog
        End Get
    End Property
    Friend ReadOnly Property TabAreas As TabControl
        Get
            Return _tabAreas
        End Get
    End Property
    Friend ReadOnly Property TabConstantC As TabPage
        Get
            Return _constantCTab
        End Get
    End Property
    Friend ReadOnly Property TabConstantD As TabPage
        Get
            Return _constantDTab
        End Get
    End Property
    Friend ReadOnly Property TabConstantR As TabPage
        Get
            Return _constantRTab
        End Get
    End Property
    Friend ReadOnly Property TabGeneral As TabPage
        Get
            Return _generalTab
        End Get
    End Property
    Friend ReadOnly Property TabInitial As TabPage
        Get
            Return _initialZTab
        End Get
    End Property
    Friend ReadOnly Property TabPage2 As TabPage
        Get
            Return _juliaMapTab
        End Get
    End Property
    Friend ReadOnly Property TabPage56 As TabPage
        Get
            Return _trapTab
        End Get
    End Property
    Friend ReadOnly Property TabPage61 As TabPage
        Get
            Return _combinedTab
        End Get
    End Property
    Friend ReadOnly Property TrackBar4 As TrackBar
        Get
            Return _decimalTrackBar
        End Get
    End Property
End Class
