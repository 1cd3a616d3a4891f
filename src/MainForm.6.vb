' Snaps MDI child windows to each other's edges and to the edges of the MDI client area when they
' come within a given margin. ArrangeMdiChildren walks the chosen windows and handles only those
' that are visible and in normal state. The menu items from GetDenaryMenuItem and
' GetDuodenaryMenuItem decide whether each window snaps against its siblings, against the client
' area held in _mdiClient, or both, with sibling snapping done first. Positions change in place,
' so a window already moved is seen at its new position by later comparisons.
Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    '''     Esta función se encarga de acomodar las ventanas del Explorador de Archivos de manera que se evite el solapamiento de ventanas, dejando así, huecos y espacios entre ventanas, pudiendo ser exactamente del ancho y largo que Usted desee.
    ''' </summary>
    Friend Sub ArrangeMdiChildren(ByVal forms() As Form, ByVal horizontalMargin As Byte, _
    ByVal verticalMargin As Byte)
        ' Passing Nothing arranges every MDI child of this form.
        If IsNothing(forms) Then forms = Me.MdiChildren
        Dim child As Form
        Dim other As Form
        Dim horizontalOverflow As Boolean
        Dim verticalOverflow As Boolean
        Dim sibling As Form
        For Each child In forms
            ' Lets pending window messages run between windows, so the form keeps responding while
            ' windows move.
            Application.DoEvents()
            If child.Visible Then
                If child.WindowState = FormWindowState.Normal Then

                    ' Sibling snapping. A margin of 0 disables it, because every test below uses
                    ' strict comparisons on both sides of an edge and no value can satisfy them at
                    ' once.
                    If GetDenaryMenuItem().Checked Then
                        For Each other In Me.MdiChildren
                            Application.DoEvents()
                            If other.Visible Then
                                If other.WindowState = FormWindowState.Normal Then
                                    ' Skips the child itself, which would otherwise always overlap
                                    ' and snap to its own edges.
                                    If Not Object.Equals(other, child) Then
                                        ' True when the two windows share any vertical span, so
                                        ' that side-by-side snapping makes sense.
                                        If (child.Top >= other.Top And _
                                        child.Top < other.Top + other.Height) Or _
                                        (child.Top + child.Height > other.Top And _
                                         child.Top + child.Height <= other.Top + other.Height) Or _
                                         (other.Top > child.Top And _
                                         other.Top < child.Top + child.Height) Or _
                                         (other.Top + other.Height > child.Top And _
                                         other.Top + other.Height < child.Top + child.Height) Then
                                            ' For example, with other.Left=100, other.Width=200
                                            ' (right edge 300), child.Left=305 and
                                            ' horizontalMargin=10: 305 > 290 and 305 < 310, so
                                            ' child.Left becomes 300.
                                            If child.Left > _
                                          (other.Left + other.Width) - horizontalMargin And _
                                          child.Left < (other.Left + other.Width) + horizontalMargin Then
                                                child.Left = other.Left + other.Width
                                            End If
                                            ' Mirrors the previous test. If the child's right edge
                                            ' is near the other's left edge, the child moves so
                                            ' that its right edge lies exactly on it.
                                            If (child.Left + child.Width) > (other.Left) - horizontalMargin And _
                                            child.Left + child.Width < (other.Left) + horizontalMargin Then
                                                child.Left = other.Left - child.Width
                                            End If
                                        End If
                                        ' Exact adjacency holds whether it came from the snap just
                                        ' made or existed already. Only then are bottoms, then
                                        ' tops, aligned. Top alignment runs last, so it wins when
                                        ' both are within the margin.
                                        If child.Left = other.Left + other.Width Or _
                                        child.Left = other.Left - child.Width Then
                                            If (child.Top + child.Height) > (other.Top + other.Height) - verticalMargin And _
                                            (child.Top + child.Height) < (other.Top + other.Height) + verticalMargin Then
                                                child.Top = other.Top + other.Height - child.Height
                                            End If
                                            If child.Top > (other.Top) - verticalMargin And _
                                            child.Top < (other.Top) + verticalMargin Then
                                                child.Top = other.Top
                                            End If
                                        End If
                                        ' The same logic applied across the other axis: when the
                                        ' windows share a horizontal span, they snap above or
                                        ' below each other.
                                        If (child.Left >= other.Left And _
                                        child.Left < other.Left + other.Width) Or _
                                        (child.Left + child.Width > other.Left And _
                                         child.Left + child.Width <= other.Left + other.Width) Or _
                                         (other.Left > child.Left And _
                                         other.Left < child.Left + child.Width) Or _
                                         (other.Left + other.Width > child.Left And _
                                         other.Left + other.Width < child.Left + child.Width) Then
                                            If child.Top > (other.Top + other.Height) - verticalMargin And _
                                            child.Top < other.Top + other.Height + verticalMargin Then
                                                child.Top = other.Top + other.Height
                                            End If
                                            If (child.Top + child.Height) > (other.Top) - verticalMargin And _
                                            (child.Top + child.Height) < (other.Top) + verticalMargin Then
                                                child.Top = other.Top - child.Height
                                            End If
                                        End If
                                        ' Once the windows are stacked edge to edge, right edges
                                        ' are aligned and then left edges, so left alignment wins.
                                        If child.Top = other.Top + other.Height Or _
                                        child.Top = other.Top - child.Height Then
                                            If (child.Left + child.Width) > (other.Left + other.Width) - horizontalMargin And _
                                              (child.Left + child.Width) < (other.Left + other.Width) + horizontalMargin Then
                                                child.Left = other.Left + other.Width - child.Width
                                            End If
                                            If child.Left > (other.Left) - horizontalMargin And _
                                            child.Left < (other.Left) + horizontalMargin Then child.Left = other.Left
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                    ' Client-area snapping, applied to the child after any sibling snapping.
                    If GetDuodenaryMenuItem().Checked Then
                        ' The flags are reset for each child, so every child gets a fresh scan of
                        ' all siblings.
                        verticalOverflow = False : horizontalOverflow = False
                        For Each sibling In Me.MdiChildren
                            Application.DoEvents()
                            If sibling.Visible Then
                                If sibling.WindowState = FormWindowState.Normal Then
                                    ' Any visible normal sibling reaching past the client area
                                    ' marks that axis as overflowing.
                                    If sibling.Top < 0 Or (sibling.Top + sibling.Height) > Me._mdiClient.ClientSize.Height Then
                                        verticalOverflow = True
                                    End If
                                    If sibling.Left < 0 Or (sibling.Left + sibling.Width) > Me._mdiClient.ClientSize.Width Then
                                        horizontalOverflow = True
                                    End If
                                    ' Once both axes overflow, nothing more can change, so the
                                    ' scan stops early.
                                    If horizontalOverflow And verticalOverflow Then Exit For
                                End If
                            End If
                        Next
                        ' Applies both to a child that is within the margin of the right edge and
                        ' to one already past it.
                        If child.Left + child.Width > (Me._mdiClient.ClientSize.Width - horizontalMargin) Then
                            ' Aligns the right edge with the client width, shifted by the default
                            ' width of a new VScrollBar when vertical overflow was found.
                            child.Left = Me._mdiClient.ClientSize.Width - child.Width + IIf(verticalOverflow, New VScrollBar().Width, 0)
                        End If
                        ' A left edge closer than the margin, or negative, goes to 0.
                        If child.Left < horizontalMargin Then child.Left = 0
                        ' Vertical counterpart of the right-edge snap. The bottom offset uses the
                        ' default HScrollBar height when horizontal overflow was found.
                        If child.Top + child.Height > (Me._mdiClient.ClientSize.Height - verticalMargin) Then
                            child.Top = Me._mdiClient.ClientSize.Height - child.Height + IIf(horizontalOverflow, New HScrollBar().Height, 0)
                        End If
                        ' A top closer than the margin, or above the client area, goes to 0.
                        If child.Top < verticalMargin Then child.Top = 0
                    End If
                End If
            End If
        Next
    End Sub
End Class
