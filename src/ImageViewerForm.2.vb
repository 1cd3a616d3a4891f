' Keeps the image viewer form's per-tab controls consistent with the main form's views.
' ApplyModeState reads a GridState and the active view's fractal kind, palette and image size,
' then enables or disables whole groups and sets tab icons. ApplyTabState enables or disables
' individual bars, labels and buttons around one DisplayMode, depending on CancelRequested. Moving
' track bar 4 runs UpdateValueDisplay2, which relabels the step, calls UpdateScrollRanges and
' stores the step for the selected tab. SwitchEditing moves the active view into and out of the
' main form's EditingView slot, and whether that slot is Nothing gates the Cleared and Ready paths
' and ResetTabValues.
Partial Friend NotInheritable Class ImageViewerForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each adjustable setting appears as up to two bars, their labels and a button, and `mode`
    ''' names the setting that stays untouched. With CancelRequested set, every group is turned back
    ''' on except the labels of `mode`. Otherwise every group except the one for `mode` is turned
    ''' off, so only that setting stays editable.
    ''' </summary>
    Private Sub ApplyTabState(ByVal mode As DisplayMode)
        ' This branch re-enables bars unconditionally, but each group's button is enabled only
        ' when its bars hold a non-zero value, so a group that has not been moved cannot be
        ' applied.
        If CancelRequested Then

            ' The title is just the localized resource here; the other branch appends the editing
            ' view's title to the same resource.
            Me.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515261), LocalizationSettings._primaryCulture)

            ' The label of the mode's own setting is deliberately skipped in this branch, while
            ' its bar and button are still enabled below. Every later group uses the same pattern.
            If mode <> DisplayMode.Scale Then
                GetLabel10().Enabled = True
            End If
            GetHScrollBar9().Enabled = True
            ' Example: the bar at 0 disables the button, and any value such as -3 or 12 enables
            ' it.
            GetButton11().Enabled = IIf(GetHScrollBar9().Value = 0, False, True)

            If mode <> DisplayMode.Rotation Then
                GetLabel54().Enabled = True
            End If
            GetHScrollBar53().Enabled = True
            GetButton55().Enabled = IIf(GetHScrollBar53().Value = 0, False, True)

            If mode <> DisplayMode.CenterXY Then
                Me._incrementXLabel.Enabled = True
                Me._incrementYLabel.Enabled = True
            End If
            Me._incrementXBar.Enabled = True
            Me._incrementYBar.Enabled = True
            ' For paired bars the button stays disabled only when both are 0. With X at 0 and Y at
            ' 5, the And gives False, so the button is enabled.
            Me._centerXYButton.Enabled = IIf((Me._incrementXBar.Value = 0) And (Me._incrementYBar.Value = 0), _
                                      False, _
                                      True)

            If mode <> DisplayMode.ConstantC Then
                GetLabel27().Enabled = True
                GetLabel25().Enabled = True
            End If
            GetHScrollBar26().Enabled = True
            GetHScrollBar28().Enabled = True
            GetButton29().Enabled = IIf((GetHScrollBar26().Value = 0) And (GetHScrollBar28().Value = 0), _
                                      False, _
                                      True)

            If mode <> DisplayMode.ConstantD Then
                GetLabel33().Enabled = True
                GetLabel31().Enabled = True
            End If
            GetHScrollBar35().Enabled = True
            GetHScrollBar34().Enabled = True
            GetButton32().Enabled = IIf((GetHScrollBar35().Value = 0) And (GetHScrollBar34().Value = 0), _
                                      False, _
                                      True)

            If mode <> DisplayMode.ConstantR Then
                GetLabel39().Enabled = True
                GetLabel37().Enabled = True
            End If
            GetHScrollBar41().Enabled = True
            GetHScrollBar40().Enabled = True
            GetButton38().Enabled = IIf((GetHScrollBar41().Value = 0) And (GetHScrollBar40().Value = 0), _
                                      False, _
                                      True)

            If mode <> DisplayMode.Initial Then
                GetLabel21().Enabled = True
                GetLabel19().Enabled = True
            End If
            GetHScrollBar20().Enabled = True
            GetHScrollBar22().Enabled = True
            GetButton23().Enabled = IIf((GetHScrollBar20().Value = 0) And (GetHScrollBar22().Value = 0), _
                                      False, _
                                      True)

            If mode <> DisplayMode.Magnification Then
                GetLabel16().Enabled = True
            End If
            GetHScrollBar13().Enabled = True
            GetButton17().Enabled = IIf(GetHScrollBar13().Value = 0, False, True)

            If mode <> DisplayMode.ColorCycle Then
                GetLabel74().Enabled = True
            End If
            GetHScrollBar73().Enabled = True
            GetButton75().Enabled = IIf(GetHScrollBar73().Value = 0, False, True)

            If mode <> DisplayMode.Levels Then
                GetLabel59().Enabled = True
            End If
            GetHScrollBar60().Enabled = True
            GetButton58().Enabled = IIf(GetHScrollBar60().Value = 0, False, True)

            If mode <> DisplayMode.LevelRange Then
                GetLabel70().Enabled = True
                GetLabel68().Enabled = True
            End If
            GetHScrollBar69().Enabled = True
            GetHScrollBar71().Enabled = True
            GetButton72().Enabled = IIf((GetHScrollBar69().Value = 0) And (GetHScrollBar71().Value = 0), _
                                      False, _
                                      True)

            ' The list is enabled in every mode, and its button requires at least one checked
            ' item. An empty list or one with no checks leaves the button disabled.
            GetListView63().Enabled = True
            GetButton62().Enabled = IIf(GetListView63().CheckedIndices.Count = 0, _
                                      False, _
                                      True)

            ' In Image mode, label 48 is left alone and button 50 is enabled. In any other mode,
            ' only label 48 is enabled and button 50 keeps its current state.
            If mode <> DisplayMode.Image Then
                GetLabel48().Enabled = True
            ElseIf mode = DisplayMode.Image Then
                GetButton50().Enabled = True
            End If

            ' These controls are enabled whatever the mode, and button 45 is enabled here without
            ' any value check.
            GetLabel44().Enabled = True
            GetLabel51().Enabled = True
            GetHScrollBar43().Enabled = True
            GetButton45().Enabled = True
            GetCheckBox49().Enabled = True

            If mode <> DisplayMode.Displacement Then
                GetLabel14().Enabled = True
            End If
            GetHScrollBar12().Enabled = True
            GetButton15().Enabled = IIf(GetHScrollBar12().Value = 0, False, True)
        Else
            ' This branch reads EditingView.Title, so it expects the main form to have an editing
            ' view set, as SwitchEditing(True) does.
            Me.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515261), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671515240) & AppHost.GetInstance().GetMainForm().EditingView.Title

            ' In this branch the whole group of each setting other than `mode` is disabled,
            ' including its bar and button. The group for `mode` is not touched, so it keeps
            ' whatever state it already had.
            If mode <> DisplayMode.Scale Then
                GetLabel10().Enabled = False
                GetHScrollBar9().Enabled = False
                GetButton11().Enabled = False
            End If

            If mode <> DisplayMode.Rotation Then
                GetLabel54().Enabled = False
                GetHScrollBar53().Enabled = False
                GetButton55().Enabled = False
            End If

            If mode <> DisplayMode.CenterXY Then
                Me._incrementXLabel.Enabled = False
                Me._incrementYLabel.Enabled = False
                Me._incrementXBar.Enabled = False
                Me._incrementYBar.Enabled = False
                Me._centerXYButton.Enabled = False
            End If

            If mode <> DisplayMode.ConstantC Then
                GetLabel27().Enabled = False
                GetLabel25().Enabled = False
                GetHScrollBar26().Enabled = False
                GetHScrollBar28().Enabled = False
                GetButton29().Enabled = False
            End If

            If mode <> DisplayMode.ConstantD Then
                GetLabel33().Enabled = False
                GetLabel31().Enabled = False
                GetHScrollBar35().Enabled = False
                GetHScrollBar34().Enabled = False
                GetButton32().Enabled = False
            End If

            If mode <> DisplayMode.ConstantR Then
                GetLabel39().Enabled = False
                GetLabel37().Enabled = False
                GetHScrollBar41().Enabled = False
                GetHScrollBar40().Enabled = False
                GetButton38().Enabled = False
            End If

            If mode <> DisplayMode.Initial Then
                GetLabel21().Enabled = False
                GetLabel19().Enabled = False
                GetHScrollBar20().Enabled = False
                GetHScrollBar22().Enabled = False
                GetButton23().Enabled = False
            End If

            If mode <> DisplayMode.Magnification Then
                GetLabel16().Enabled = False
                GetHScrollBar13().Enabled = False
                GetButton17().Enabled = False
            End If

            If mode <> DisplayMode.ColorCycle Then
                GetLabel74().Enabled = False
                GetHScrollBar73().Enabled = False
                GetButton75().Enabled = False
            End If

            If mode <> DisplayMode.Levels Then
                GetLabel59().Enabled = False
                GetHScrollBar60().Enabled = False
                GetButton58().Enabled = False
            End If

            If mode <> DisplayMode.LevelRange Then
                GetLabel70().Enabled = False
                GetLabel68().Enabled = False
                GetHScrollBar69().Enabled = False
                GetHScrollBar71().Enabled = False
                GetButton72().Enabled = False
            End If

            ' Leaving Palette mode also clears every check. ApplyTabState(True) later enables
            ' button 62 only when checks exist, so this leaves it disabled until the user checks
            ' items again.
            If mode <> DisplayMode.Palette Then
                GetListView63().Enabled = False

                For Each checkedItem As ListViewItem In GetListView63().CheckedItems
                    checkedItem.Checked = False
                Next

                GetButton62().Enabled = False
            End If

            ' Image mode turns group box 42 and button 45 on. Every other mode turns label 48 and
            ' button 45 off.
            If mode <> DisplayMode.Image Then
                GetLabel48().Enabled = False
                GetButton45().Enabled = False
            ElseIf mode = DisplayMode.Image Then
                GetGroupBox42().Enabled = True
                GetButton45().Enabled = True
            End If

            ' These four controls are disabled in every mode of this branch, including Image.
            GetLabel44().Enabled = False
            GetLabel51().Enabled = False
            GetHScrollBar43().Enabled = False
            GetCheckBox49().Enabled = False

            If mode <> DisplayMode.Displacement Then
                GetLabel14().Enabled = False
                GetHScrollBar12().Enabled = False
                GetButton15().Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Recomputes the step size and range of the bars on the selected tab from track bar 4 and
    ''' `_increment`. Only the bars on the selected tab change, so the other tabs keep the ranges
    ''' from their last update. The Else case covers center, constant C, D, R and initial bars, and
    ''' skips tab pages 2 and 61 entirely.
    ''' </summary>
    Private Sub UpdateScrollRanges()
        Select Case GetTabAreas().SelectedTab.Name
            Case GetTabGeneral().Name
                ' The step is a power of ten from the track bar's distance to its maximum. With
                ' Maximum 6 and Value 3 it is 10^3 = 1000, and with Value 6 it is 1. Because Value
                ' never exceeds Maximum, the exponent is at least 0 and the step is at least 1.
                GetHScrollBar9().LargeChange = CInt(10 ^ (GetTrackBar4().Maximum - GetTrackBar4().Value))
                GetHScrollBar53().LargeChange = CInt(10 ^ (GetTrackBar4().Maximum - GetTrackBar4().Value))
                ' A WinForms scroll bar can only be scrolled up to Maximum - LargeChange + 1, so
                ' adding LargeChange - 1 makes `_increment` itself reachable. Example:
                ' `_increment` 1000 and step 100 give Maximum 1099, and the highest user value is
                ' 1000. LargeChange must therefore be set before this line.
                GetHScrollBar9().Maximum = _increment + GetHScrollBar9().LargeChange - 1
                ' The rotation bar spans ±360 times `_increment` instead of ±`_increment`, with
                ' the same LargeChange - 1 padding on the top.
                GetHScrollBar53().Maximum = 360 * _increment + GetHScrollBar53().LargeChange - 1
                GetHScrollBar9().Minimum = -_increment
                GetHScrollBar53().Minimum = -360 * _increment
                ' SmallChange equals LargeChange, so arrow clicks and track clicks move the bar by
                ' the same power-of-ten step.
                GetHScrollBar9().SmallChange = GetHScrollBar9().LargeChange
                GetHScrollBar53().SmallChange = GetHScrollBar53().LargeChange

            ' Tab page 56 holds three bars, and all three get the same step and symmetric range as
            ' the general tab's first bar.
            Case GetTabPage56().Name
                GetHScrollBar60().LargeChange = CInt(10 ^ (GetTrackBar4().Maximum - GetTrackBar4().Value))
                GetHScrollBar69().LargeChange = CInt(10 ^ (GetTrackBar4().Maximum - GetTrackBar4().Value))
                GetHScrollBar71().LargeChange = CInt(10 ^ (GetTrackBar4().Maximum - GetTrackBar4().Value))
                GetHScrollBar60().Maximum = _increment + GetHScrollBar60().LargeChange - 1
                GetHScrollBar69().Maximum = _increment + GetHScrollBar69().LargeChange - 1
                GetHScrollBar71().Maximum = _increment + GetHScrollBar71().LargeChange - 1
                GetHScrollBar60().Minimum = -_increment
                GetHScrollBar69().Minimum = -_increment
                GetHScrollBar71().Minimum = -_increment
                GetHScrollBar60().SmallChange = GetHScrollBar60().LargeChange
                GetHScrollBar69().SmallChange = GetHScrollBar69().LargeChange
                GetHScrollBar71().SmallChange = GetHScrollBar71().LargeChange

            Case Else
                ' Tab pages 2 and 61 also land in Case Else and are excluded here, so selecting
                ' them changes no bar ranges.
                If Not (GetTabAreas().SelectedTab.Name = GetTabPage2().Name) And Not (GetTabAreas().SelectedTab.Name = GetTabPage61().Name) Then
                    Me._incrementXBar.LargeChange = CInt(10 ^ (GetTrackBar4().Maximum - GetTrackBar4().Value))
                    Me._incrementYBar.LargeChange = CInt(10 ^ (GetTrackBar4().Maximum - GetTrackBar4().Value))
                    GetHScrollBar26().LargeChange = CInt(10 ^ (GetTrackBar4().Maximum - GetTrackBar4().Value))
                    GetHScrollBar28().LargeChange = CInt(10 ^ (GetTrackBar4().Maximum - GetTrackBar4().Value))
                    GetHScrollBar20().LargeChange = CInt(10 ^ (GetTrackBar4().Maximum - GetTrackBar4().Value))
                    GetHScrollBar22().LargeChange = CInt(10 ^ (GetTrackBar4().Maximum - GetTrackBar4().Value))
                    GetHScrollBar41().LargeChange = CInt(10 ^ (GetTrackBar4().Maximum - GetTrackBar4().Value))
                    GetHScrollBar40().LargeChange = CInt(10 ^ (GetTrackBar4().Maximum - GetTrackBar4().Value))
                    GetHScrollBar35().LargeChange = CInt(10 ^ (GetTrackBar4().Maximum - GetTrackBar4().Value))
                    GetHScrollBar34().LargeChange = CInt(10 ^ (GetTrackBar4().Maximum - GetTrackBar4().Value))
                    ' Every bar's LargeChange is assigned first, because each Maximum below adds
                    ' its own LargeChange. Each range is centred on 0, so the reset value 0 used
                    ' by ResetTabValues always lies inside it.
                    Me._incrementXBar.Maximum = _increment + Me._incrementXBar.LargeChange - 1
                    Me._incrementYBar.Maximum = _increment + Me._incrementYBar.LargeChange - 1
                    GetHScrollBar26().Maximum = _increment + GetHScrollBar26().LargeChange - 1
                    GetHScrollBar28().Maximum = _increment + GetHScrollBar28().LargeChange - 1
                    GetHScrollBar20().Maximum = _increment + GetHScrollBar20().LargeChange - 1
                    GetHScrollBar22().Maximum = _increment + GetHScrollBar22().LargeChange - 1
                    GetHScrollBar41().Maximum = _increment + GetHScrollBar41().LargeChange - 1
                    GetHScrollBar40().Maximum = _increment + GetHScrollBar40().LargeChange - 1
                    GetHScrollBar35().Maximum = _increment + GetHScrollBar35().LargeChange - 1
                    GetHScrollBar34().Maximum = _increment + GetHScrollBar34().LargeChange - 1
                    Me._incrementXBar.Minimum = -_increment
                    Me._incrementYBar.Minimum = -_increment
                    GetHScrollBar26().Minimum = -_increment
                    GetHScrollBar28().Minimum = -_increment
                    GetHScrollBar20().Minimum = -_increment
                    GetHScrollBar22().Minimum = -_increment
                    GetHScrollBar41().Minimum = -_increment
                    GetHScrollBar40().Minimum = -_increment
                    GetHScrollBar35().Minimum = -_increment
                    GetHScrollBar34().Minimum = -_increment
                    Me._incrementXBar.SmallChange = Me._incrementXBar.LargeChange
                    Me._incrementYBar.SmallChange = Me._incrementYBar.LargeChange
                    GetHScrollBar26().SmallChange = GetHScrollBar26().LargeChange
                    GetHScrollBar28().SmallChange = GetHScrollBar28().LargeChange
                    GetHScrollBar20().SmallChange = GetHScrollBar20().LargeChange
                    GetHScrollBar22().SmallChange = GetHScrollBar22().LargeChange
                    GetHScrollBar41().SmallChange = GetHScrollBar41().LargeChange
                    GetHScrollBar40().SmallChange = GetHScrollBar40().LargeChange
                    GetHScrollBar35().SmallChange = GetHScrollBar35().LargeChange
                    GetHScrollBar34().SmallChange = GetHScrollBar34().LargeChange
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Applies the coarse enabled state for a GridState. Cleared and Ready act only while the main
    ''' form has no editing view. Busy applies regardless of that slot and also locks track bar 4
    ''' and its label.
    ''' </summary>
    Friend Sub ApplyModeState(ByVal state As GridState)
        ' `_showTerms` is True for the duration of the updates below and is set back to False at
        ' the end of the method.
        LocalizationSettings._showTerms = True
        Select Case state
            ' Disables every setting group and the image controls. Buttons 47 and 50 are enabled
            ' only if `_image` is not Nothing, so with `_image` set they can still be pressed
            ' while everything else is off.
            Case GridState.Cleared
                If IsNothing(AppHost.GetInstance().GetMainForm().EditingView) Then
                    GetGroupBox8().Enabled = False
                    Me._centerXYGroup.Enabled = False
                    GetGroupBox24().Enabled = False
                    GetGroupBox18().Enabled = False
                    GetGroupBox36().Enabled = False
                    GetGroupBox30().Enabled = False
                    GetGroupBox57().Enabled = False
                    GetListView63().Enabled = False
                    GetCheckBox67().Enabled = False
                    GetButton62().Enabled = False
                    GetLabel44().Enabled = False
                    GetLabel51().Enabled = False
                    GetLabel48().Enabled = False
                    GetHScrollBar43().Enabled = False
                    GetButton45().Enabled = False
                    GetCheckBox49().Enabled = False

                    If IsNothing(_image) Then
                        GetButton47().Enabled = False
                        GetButton50().Enabled = False
                    Else
                        GetButton47().Enabled = True
                        GetButton50().Enabled = True
                    End If
                End If

            ' Rebuilds the enabled state from the active view: first the bars whose ranges depend
            ' on that view, then the groups allowed by its fractal kind, then the tab icons.
            Case GridState.Ready
                If IsNothing(AppHost.GetInstance().GetMainForm().EditingView) Then

                    ' The displacement bar is resynchronised only when its Minimum no longer
                    ' matches the view width and the height is non-zero. A view with an unchanged
                    ' width keeps its bar value. Example: width 800 gives Minimum -800 and Maximum
                    ' 800 + LargeChange - 1, so ±800 is reachable. The value, label and button are
                    ' then reset.
                    If Not (GetHScrollBar12().Minimum = -AppHost.GetInstance().GetMainForm().ActiveView.ImageSize.Width) And Not (AppHost.GetInstance().GetMainForm().ActiveView.ImageSize.Height = 0) Then
                        GetHScrollBar12().Maximum = AppHost.GetInstance().GetMainForm().ActiveView.ImageSize.Width + GetHScrollBar12().LargeChange - 1
                        GetHScrollBar12().Minimum = -AppHost.GetInstance().GetMainForm().ActiveView.ImageSize.Width
                        GetHScrollBar12().Value = 0
                        GetLabel14().Text = StringDecoder.GetText(-671515162)
                        GetButton15().Enabled = False
                    End If

                    ' The left side is the highest reachable value of bar 73, compared with the
                    ' palette's color count. The bar is re-ranged only when they differ. Example:
                    ' LargeChange 10 and Maximum 265 give 256, which matches a 256-color palette
                    ' and skips the block.
                    If GetHScrollBar73().Maximum - GetHScrollBar73().LargeChange + 1 <> AppHost.GetInstance().GetMainForm().ActiveView.Palette.GetColorCount() Then
                        ' With more than one color, the range is ±count. With exactly one color,
                        ' the range collapses to just 0 and the bar and its label are disabled. In
                        ' that case the reachable maximum becomes 0, which differs from 1, so this
                        ' block runs again on every Ready update.
                        If AppHost.GetInstance().GetMainForm().ActiveView.Palette.GetColorCount() <> 1 Then
                            GetHScrollBar73().Maximum = AppHost.GetInstance().GetMainForm().ActiveView.Palette.GetColorCount() + GetHScrollBar73().LargeChange - 1
                            GetHScrollBar73().Minimum = -AppHost.GetInstance().GetMainForm().ActiveView.Palette.GetColorCount()
                            GetHScrollBar73().Enabled = True
                            GetLabel74().Enabled = True
                        Else
                            GetHScrollBar73().Maximum = GetHScrollBar73().LargeChange - 1
                            GetHScrollBar73().Minimum = 0
                            GetHScrollBar73().Enabled = False
                            GetLabel74().Enabled = False
                        End If
                        ' The value is reset only after Maximum and Minimum are set, so 0 lies
                        ' inside the new range in both cases.
                        GetHScrollBar73().Value = 0
                        GetLabel74().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515150), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671546041)
                        GetButton75().Enabled = False
                    End If

                    Dim kind As FractalKind = AppHost.GetInstance().GetMainForm().ActiveView.Kind

                    ' The general and center groups are off for bifurcation and Buddhabrot kinds.
                    ' The constant C group also excludes root-finding kinds. The initial group
                    ' additionally excludes kinds flagged by IgnoresInitial.
                    GetGroupBox8().Enabled = IIf(Not FlagsHelper.IsBifurcation(kind) And Not FlagsHelper.IsBuddhabrot(kind), True, False)
                    Me._centerXYGroup.Enabled = IIf(Not FlagsHelper.IsBifurcation(kind) And Not FlagsHelper.IsBuddhabrot(kind), True, False)
                    GetGroupBox24().Enabled = IIf(Not FlagsHelper.IsRootFinding(kind) And Not FlagsHelper.IsBifurcation(kind) And Not FlagsHelper.IsBuddhabrot(kind), True, False)
                    GetGroupBox18().Enabled = IIf(Not FlagsHelper.IsRootFinding(kind) And Not FlagsHelper.IsBifurcation(kind) And Not FlagsHelper.IsBuddhabrot(kind) And Not FlagsHelper.IgnoresInitial(kind), True, False)
                    ' Unlike the groups above, the R and D groups are opt-in. R is on only for
                    ' root-finding or Nova kinds, and D only for Phoenix kinds.
                    GetGroupBox36().Enabled = IIf(FlagsHelper.IsRootFinding(kind) Or FlagsHelper.IsNova(kind), True, False)
                    GetGroupBox30().Enabled = IIf(FlagsHelper.IsPhoenix(kind), True, False)
                    ' Group 57 requires the view's Category to be something other than None, as
                    ' well as a kind that is neither bifurcation nor Buddhabrot.
                    GetGroupBox57().Enabled = IIf(AppHost.GetInstance().GetMainForm().ActiveView.Category <> KindTextConverter.ItemKind.None AndAlso (Not FlagsHelper.IsBifurcation(kind) And Not FlagsHelper.IsBuddhabrot(kind)), True, False)

                    ' The list counts as populated only if some row has text in its third column
                    ' (SubItems index 2). The scan stops at the first such row, and an empty list
                    ' leaves both the list and check box 67 disabled.
                    Dim hasEntries As Boolean = False
                    For Each listItem As ListViewItem In GetListView63().Items
                        If listItem.SubItems(2).Text <> String.Empty Then
                            hasEntries = True
                            Exit For
                        End If
                    Next
                    GetListView63().Enabled = hasEntries
                    GetCheckBox67().Enabled = hasEntries
                    ' AndAlso ensures CheckedIndices is consulted only for an enabled list, so the
                    ' button needs both entries and at least one check.
                    GetButton62().Enabled = IIf(GetListView63().Enabled AndAlso GetListView63().CheckedIndices.Count > 0, True, False)

                    ' The image controls, including button 45, follow IsMandelbrotType alone.
                    ' Button 45's state here feeds the icon of tab page 2 below.
                    If FlagsHelper.IsMandelbrotType(kind) Then
                        GetLabel44().Enabled = True
                        GetLabel51().Enabled = True
                        GetLabel48().Enabled = True
                        GetHScrollBar43().Enabled = True
                        GetButton45().Enabled = True
                        GetCheckBox49().Enabled = True
                    Else
                        GetLabel44().Enabled = False
                        GetLabel51().Enabled = False
                        GetLabel48().Enabled = False
                        GetHScrollBar43().Enabled = False
                        GetButton45().Enabled = False
                        GetCheckBox49().Enabled = False
                    End If

                    If IsNothing(_image) Then
                        GetButton47().Enabled = False
                        GetButton50().Enabled = False
                    Else
                        GetButton47().Enabled = True
                        GetButton50().Enabled = True
                    End If

                    ' Each tab's icon key is one of two strings chosen by whether that tab's group
                    ' was just enabled, so these lines must run after the group updates above.
                    GetTabGeneral().ImageKey = IIf(GetGroupBox8().Enabled, StringDecoder.GetText(-671515182), StringDecoder.GetText(-671515174))
                    Me._centerXYTab.ImageKey = IIf(Me._centerXYGroup.Enabled, StringDecoder.GetText(-671515182), StringDecoder.GetText(-671515174))
                    GetTabConstantC().ImageKey = IIf(GetGroupBox24().Enabled, StringDecoder.GetText(-671515182), StringDecoder.GetText(-671515174))
                    GetTabInitial().ImageKey = IIf(GetGroupBox18().Enabled, StringDecoder.GetText(-671515182), StringDecoder.GetText(-671515174))
                    GetTabConstantR().ImageKey = IIf(GetGroupBox36().Enabled, StringDecoder.GetText(-671515182), StringDecoder.GetText(-671515174))
                    GetTabConstantD().ImageKey = IIf(GetGroupBox30().Enabled, StringDecoder.GetText(-671515182), StringDecoder.GetText(-671515174))
                    GetTabPage56().ImageKey = IIf(GetGroupBox57().Enabled, StringDecoder.GetText(-671515182), StringDecoder.GetText(-671515174))
                    GetTabPage61().ImageKey = IIf(Not FlagsHelper.IsBifurcation(kind) And Not FlagsHelper.IsBuddhabrot(kind), StringDecoder.GetText(-671515182), StringDecoder.GetText(-671515174))
                    ' Tab page 2 gets the first icon if button 45 is enabled, or if it is disabled
                    ' but shows a particular localized text.
                    GetTabPage2().ImageKey = IIf(GetButton45().Enabled Or (Not GetButton45().Enabled And GetButton45().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515358), LocalizationSettings._primaryCulture)), StringDecoder.GetText(-671515182), StringDecoder.GetText(-671515174))

                    ' RefreshTabState is invoked like an event handler with no sender or
                    ' arguments, after all group and icon states are final.
                    Call RefreshTabState(Nothing, Nothing)
                End If

            ' Every tab gets the second icon and every group is disabled, without checking for an
            ' editing view. Only buttons 47 and 50 stay usable, and only if `_image` is set.
            Case GridState.Busy
                GetTabGeneral().ImageKey = StringDecoder.GetText(-671515174)
                Me._centerXYTab.ImageKey = StringDecoder.GetText(-671515174)
                GetTabConstantC().ImageKey = StringDecoder.GetText(-671515174)
                GetTabInitial().ImageKey = StringDecoder.GetText(-671515174)
                GetTabConstantR().ImageKey = StringDecoder.GetText(-671515174)
                GetTabConstantD().ImageKey = StringDecoder.GetText(-671515174)
                GetTabPage56().ImageKey = StringDecoder.GetText(-671515174)
                GetTabPage61().ImageKey = StringDecoder.GetText(-671515174)
                GetTabPage2().ImageKey = StringDecoder.GetText(-671515174)
                GetGroupBox8().Enabled = False
                Me._centerXYGroup.Enabled = False
                GetGroupBox24().Enabled = False
                GetGroupBox18().Enabled = False
                GetGroupBox36().Enabled = False
                GetGroupBox30().Enabled = False
                GetGroupBox57().Enabled = False
                GetListView63().Enabled = False
                GetCheckBox67().Enabled = False
                GetButton62().Enabled = False
                GetLabel44().Enabled = False
                GetLabel51().Enabled = False
                GetLabel48().Enabled = False
                GetHScrollBar43().Enabled = False
                GetButton45().Enabled = False
                GetCheckBox49().Enabled = False

                If Not IsNothing(_image) Then
                    GetButton47().Enabled = True
                    GetButton50().Enabled = True
                Else
                    GetButton47().Enabled = False
                    GetButton50().Enabled = False
                End If

                ' Only Busy disables track bar 4 and label 5. The Cleared and Ready paths shown
                ' here never re-enable them.
                GetTrackBar4().Enabled = False
                GetLabel5().Enabled = False
        End Select
        LocalizationSettings._showTerms = False
    End Sub

    ''' <summary>
    ''' True copies the active view into the main form's EditingView slot and marks it as editing.
    ''' False moves that view back into ActiveView and empties the slot. False therefore expects a
    ''' preceding True, because it dereferences the restored view.
    ''' </summary>
    Friend Sub SwitchEditing(ByVal editing As Boolean)

        If editing Then
            ' ActiveView and EditingView now point to the same view, and ApplyModeState's Cleared
            ' and Ready paths skip all work until the slot is cleared again.
            AppHost.GetInstance().GetMainForm().EditingView = AppHost.GetInstance().GetMainForm().ActiveView
            AppHost.GetInstance().GetMainForm().EditingView.IsEditing = True
            AppHost.GetInstance().GetMainForm().EditingView.Focus()
        ElseIf Not editing Then
            ' ActiveView is assigned before EditingView is cleared. Reversing the two lines would
            ' lose the only reference to the edited view.
            AppHost.GetInstance().GetMainForm().ActiveView = AppHost.GetInstance().GetMainForm().EditingView
            AppHost.GetInstance().GetMainForm().EditingView = Nothing
            AppHost.GetInstance().GetMainForm().ActiveView.IsEditing = False
            AppHost.GetInstance().GetMainForm().ActiveView.Focus()
            ' The restored view leaves the busy state and reloads the tool windows before its title
            ' is updated.
            AppHost.GetInstance().GetMainForm().ActiveView.SetBusyState(False)
            AppHost.GetInstance().GetMainForm().ActiveView.SetDetailLevel(False)
            AppHost.GetInstance().GetMainForm().ActiveView.UpdateTitle()
        End If

        ' Button 6 is usable only outside editing mode and never while tab page 61 is selected.
        ' Other code changing tabs must keep this rule in mind.
        GetButton6().Enabled = Not editing And Not (GetTabAreas().SelectedTab.Name = GetTabPage61().Name)

    End Sub

    ''' <summary>
    ''' Runs when track bar 4 changes. It shows the step value the bar represents, rescales the
    ''' selected tab's bars and remembers the setting per tab. Because UpdateScrollRanges is called
    ''' here, the displayed step and the bar steps always change together.
    ''' </summary>
    Private Sub UpdateValueDisplay2(ByVal sender As Object, ByVal e As EventArgs)

        ' The shown value is 1/10^Value, formatted with the track bar's Maximum as the digit
        ' count. Example: Value 3 gives 0.001. By arithmetic, the bar step 10^(Max-Value) from
        ' UpdateScrollRanges equals this value times 10^Max. CByte requires Maximum to be within 0
        ' to 255.
        Dim text As String = Replace(LocalizationSettings.FormatValue(1 / (10 ^ GetTrackBar4().Value), CByte(GetTrackBar4().Maximum), False), StringDecoder.GetText(-671544875), StringDecoder.GetText(-671544867))
        ' Each of the two Replace calls removes a fixed string next to the separator at most once
        ' (start 1, count 1), with case-sensitive binary comparison. One call handles the string
        ' before the separator and the other the string after it.
        text = Replace(text, StringDecoder.GetText(-671535689) & LocalizationSettings._separatorChar, LocalizationSettings._separatorChar, 1, 1, CompareMethod.Binary)
        text = Replace(text, LocalizationSettings._separatorChar & StringDecoder.GetText(-671535689), LocalizationSettings._separatorChar, 1, 1, CompareMethod.Binary)
        GetLabel5().Text = StringDecoder.GetText(-671545049) & text

        Call UpdateScrollRanges()

        ' Each tab family keeps its own copy of the track bar position. The general tab uses
        ' `_savedFirst`, tab page 56 uses `_mediumLevel`, and every other tab shares
        ' `_decimalPlaces`. CByte requires the Value to be in the range 0 to 255.
        Select Case GetTabAreas().SelectedTab.Name
            Case GetTabGeneral().Name
                _savedFirst = CByte(GetTrackBar4().Value)
            Case GetTabPage56().Name
                _mediumLevel = CByte(GetTrackBar4().Value)
            Case Else
                _decimalPlaces = CByte(GetTrackBar4().Value)
        End Select

    End Sub

    ''' <summary>
    ''' Returns the selected tab's bars and labels to their starting values. The apply buttons are
    ''' disabled only when no view is being edited, so an edit in progress keeps its buttons.
    ''' </summary>
    Private Sub ResetTabValues(ByVal sender As Object, ByVal e As EventArgs)

        ' Zero is inside every range that UpdateScrollRanges and ApplyModeState assign, including
        ' the 0-only range of a one-color palette, so these assignments stay in range.
        Select Case GetTabAreas().SelectedTab.Name
            Case Me._centerXYTab.Name
                Me._incrementXBar.Value = 0
                Me._incrementYBar.Value = 0
                Me._incrementXLabel.Text = StringDecoder.GetText(-671515334)
                Me._incrementYLabel.Text = StringDecoder.GetText(-671515384)
            Case GetTabConstantC().Name
                GetHScrollBar26().Value = 0
                GetHScrollBar28().Value = 0
                GetLabel27().Text = StringDecoder.GetText(-671515370)
                GetLabel25().Text = StringDecoder.GetText(-671515292)
            Case GetTabConstantD().Name
                GetHScrollBar35().Value = 0
                GetHScrollBar34().Value = 0
                GetLabel33().Text = StringDecoder.GetText(-671515370)
                GetLabel31().Text = StringDecoder.GetText(-671515292)
            Case GetTabConstantR().Name
                GetHScrollBar41().Value = 0
                GetHScrollBar40().Value = 0
                GetLabel39().Text = StringDecoder.GetText(-671515370)
                GetLabel37().Text = StringDecoder.GetText(-671515292)
            Case GetTabGeneral().Name
                GetHScrollBar13().Value = 0
                GetHScrollBar12().Value = 0
                GetHScrollBar9().Value = 0
                GetHScrollBar53().Value = 0
                GetHScrollBar73().Value = 0
                GetLabel16().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515278), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671546041)
                GetLabel14().Text = StringDecoder.GetText(-671515162)
                GetLabel10().Text = StringDecoder.GetText(-671515317)
                GetLabel54().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515303), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671546041)
                GetLabel74().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515150), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671546041)
            Case GetTabPage2().Name
                ' Tab page 2 is the only tab reset to a non-zero value, and it has no apply button
                ' to disable in the second Select below.
                GetHScrollBar43().Value = 51
            Case GetTabInitial().Name
                GetHScrollBar20().Value = 0
                GetHScrollBar22().Value = 0
                GetLabel21().Text = StringDecoder.GetText(-671515370)
                GetLabel19().Text = StringDecoder.GetText(-671515292)
            Case GetTabPage56().Name
                GetHScrollBar60().Value = 0
                GetHScrollBar69().Value = 0
                GetHScrollBar71().Value = 0
                GetLabel59().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515473), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671546041)
                GetLabel70().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515516), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671546041)
                GetLabel68().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515417), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671546041)
        End Select

        ' The button pass repeats the tab switch separately so that resetting values still happens
        ' while editing. Tab pages 2 and 61 have no case here, so their controls are left as they
        ' were.
        If IsNothing(AppHost.GetInstance().GetMainForm().EditingView) Then
            Select Case GetTabAreas().SelectedTab.Name
                Case Me._centerXYTab.Name
                    Me._centerXYButton.Enabled = False
                Case GetTabConstantC().Name
                    GetButton29().Enabled = False
                Case GetTabConstantD().Name
                    GetButton32().Enabled = False
                Case GetTabConstantR().Name
                    GetButton38().Enabled = False
                Case GetTabGeneral().Name
                    GetButton17().Enabled = False
                    GetButton15().Enabled = False
                    GetButton11().Enabled = False
                    GetButton55().Enabled = False
                    GetButton75().Enabled = False
                Case GetTabInitial().Name
                    GetButton23().Enabled = False
                Case GetTabPage56().Name
                    GetButton58().Enabled = False
                    GetButton72().Enabled = False
            End Select
        End If

    End Sub

End Class
