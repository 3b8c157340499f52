' Draws and hit-tests the form's custom-drawn controls, which are held in three collections
' (colActive, colControlsForm, colExpandedCollection), and docks a second window beneath this one.
' Every drawn object is visible only when its visible flag is set and its expanded-only or
' retracted-only flag agrees with IsExpanded; the hit-test functions apply the same rule. On
' mouse-up, PIX_MouseUp searches colActive and colExpandedCollection through FindControl, sends
' the hit control to a handler chosen by its type, falls back to colControlsForm through
' FindFormControl, and then repaints PIX. DrawScreen0 places expanded-only objects in colActive,
' so hit-testing uses their position from the last paint.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds this form's height from the first Tether(True) call. While it is nonzero, later tether
    ''' calls leave frmGearTrax's height alone. Tether(False) clears it.
    ''' </summary>
    Private bf As Short

    ''' <summary>
    ''' Collections are painted in order, so objects in colExpandedCollection are drawn over those
    ''' in the other two.
    ''' </summary>
    Private Sub DrawScreen0(ByRef GFX As Graphics)

        Dim [COBJ]
        For Each [COBJ] In colActive
            If [COBJ].visible = True Then
                If [COBJ].VisibleEnabledOnExpandedOnly = True Then
                    If IsExpanded = True Then
                        ' Expanded-only objects are right-aligned on every paint: with Me.Width
                        ' 800 and an object width 120, left becomes 678.
                        [COBJ].left = Me.Width - 2 - [COBJ].width
                        [COBJ].draw(GFX)

                    End If
                ElseIf [COBJ].VisibleEnabledOnRetractedOnly = True Then
                    If IsExpanded = False Then
                        [COBJ].draw(GFX)

                    End If
                Else
                    [COBJ].draw(GFX)

                End If
            End If

        Next

        For Each [COBJ] In colControlsForm
            If [COBJ].visible = True Then
                If [COBJ].VisibleEnabledOnExpandedOnly = True Then
                    If IsExpanded = True Then
                        [COBJ].draw(GFX)

                    End If
                ElseIf [COBJ].VisibleEnabledOnRetractedOnly = True Then
                    If IsExpanded = False Then
                        [COBJ].draw(GFX)

                    End If
                ElseIf [COBJ].visible = True Then
                    [COBJ].draw(GFX)

                End If
            End If

        Next
        For Each [COBJ] In colExpandedCollection
            If [COBJ].visible = True Then
                [COBJ].draw(GFX)

            End If

        Next

    End Sub


    Public Sub SetGradientSlider()

        ' Maps a gradient factor of -1 to 1 onto a slider value of 0 to 100. For 0.25: 25, then 50
        ' + 12.5 = 62.5, which CShort rounds to even, giving 62.
        Dim GradientValue As Double = objOptions.Style.dblGradientFactor * 100

        slrColorGradient.Value = CShort(50 + (GradientValue / 2))

    End Sub
    Public Sub Tether(blnTether As Boolean)

        ' Enable GearTrax2 to follow GearTrax
        If blnTether Then
            frmGearTrax.FormBorderStyle = FormBorderStyle.None
            frmGearTrax.WindowState = FormWindowState.Normal
            frmGearTrax.picScreen2.Height = 45
            frmGearTrax.Left = Me.Left - 0
            ' Docks frmGearTrax directly under this form, with the same left edge and, below, the
            ' same width.
            frmGearTrax.Top = Me.Top + Me.Height
            Me.Height = 500
            If bf = 0 Then
                bf = CShort(Me.Height)

                ' Only the first tether after an untether sets frmGearTrax's height, so a height
                ' the user changes later is kept on repeated tether calls.
                frmGearTrax.Height = 400
            End If

            frmGearTrax.Width = Me.Width + 0
            myToolBars.Top = 5
            frmGearTrax.MinimizeBox = False
            frmGearTrax.MaximizeBox = False
        Else
            frmGearTrax.picScreen2.Height = 74
            myToolBars.Top = 30
            bf = 0
        End If

    End Sub
    Private Function FindControl(X As Short, Y As Short, blnEditLabel As Boolean)
        ' Text1 is disabled on every hit-test, whether or not a control is found.
        Text1.Enabled = False


        Dim [COBJ]
        For Each [COBJ] In colActive
            Dim Cobj_sub = [COBJ]
            ' Labels with a nonempty propertyname are given a hit area of 100 by 20 in label-edit
            ' mode, or 0 by 0 otherwise, so they can only be clicked while editing. This size
            ' change stays on the object after the call.
            If TypeOf ([COBJ]) Is LabelKC Then
                If [COBJ].propertyname <> "" Then
                    If blnEditLabel = True Then
                        Cobj_sub.Height = 20
                        Cobj_sub.Width = 100
                    Else
                        Cobj_sub.Height = 0
                        Cobj_sub.Width = 0
                    End If
                End If
            End If

            ' The comparisons are strict, so a click exactly on an edge misses. For left 10 and
            ' width 50, only X from 11 to 59 hits.
            If (X > Cobj_sub.left And X < (Cobj_sub.left + Cobj_sub.Width)) AndAlso (Y > Cobj_sub.top And Y < (Cobj_sub.top + Cobj_sub.height)) Then
                If [COBJ].visible = True Then
                    If [COBJ].VisibleEnabledOnExpandedOnly = True Then
                        ' A control hidden in the current expansion state does not end the search,
                        ' so a visible control further on at the same point can still be returned.
                        If IsExpanded = False Then GoTo L1
                        Return [COBJ]
                    ElseIf [COBJ].VisibleEnabledOnRetractedOnly = True Then
                        If IsExpanded = True Then GoTo L1
                        Return [COBJ]
                    ElseIf [COBJ].visible = True Then
                        Return [COBJ]
                    End If

                End If
            End If

L1:
            Cobj_sub = Nothing
        Next

        ' colExpandedCollection is searched only when nothing in colActive matched.
        ' colControlsForm is left to FindFormControl.
        For Each [COBJ] In colExpandedCollection
            Dim Cobj_sub = [COBJ]
            If TypeOf ([COBJ]) Is LabelKC Then
                If [COBJ].propertyname <> "" Then
                    If blnEditLabel = True Then
                        Cobj_sub.Height = 20
                        Cobj_sub.Width = 100
                    Else
                        Cobj_sub.Height = 0
                        Cobj_sub.Width = 0
                    End If
                End If
            End If

            If (X > Cobj_sub.left And X < (Cobj_sub.left + Cobj_sub.Width)) AndAlso (Y > Cobj_sub.top And Y < (Cobj_sub.top + Cobj_sub.height)) Then
                If [COBJ].visible = True Then
                    If [COBJ].VisibleEnabledOnExpandedOnly = True Then
                        If IsExpanded = False Then GoTo L2
                        Return [COBJ]
                    ElseIf [COBJ].VisibleEnabledOnRetractedOnly = True Then
                        If IsExpanded = True Then GoTo L2
                        Return [COBJ]
                    ElseIf [COBJ].visible = True Then
                        Return [COBJ]
                    End If


                End If
            End If


L2:
            Cobj_sub = Nothing
        Next
        Return Nothing
    End Function


    Private Sub PIX_MouseUp(sender As Object, e As MouseEventArgs) Handles PIX.MouseUp
        Dragging = False
        Resizing = False
        blnMMouseDown = False
        blnRMouseDown = False
        blnLMouseDown = False
        ResizeBy = ResizeGTX.Nope

        Dim blnEditLabels = False
        ' Label-edit mode needs Ctrl held with no other modifier and the checkbox ticked.
        ' Ctrl+Shift does not count.
        If Control.ModifierKeys = Keys.Control And chkEnableLabelEdit.Checked = True Then blnEditLabels = True


        ResetControls()

        EditingATextBox = False

        ' The hit-test runs after ResetControls, so handlers see the reset state. RecalculateAll
        ' then runs before any handler.
        objActiveControl = FindControl(CShort(e.X), CShort(e.Y), blnEditLabels)

        RecalculateAll()

        If objActiveControl IsNot Nothing Then
            ' Matching is on the exact runtime type, so subclasses fall through. ComboBoxKC hits
            ' are found but do nothing here.
            Select Case objActiveControl.GetType()
                Case GetType(TextBoxKC)
                    TextBoxKC_MouseUp(objActiveControl)
                Case GetType(LabelKC)
                    LabelKC_MouseUP(objActiveControl)
                Case GetType(SliderKC)
                    SliderKC_MouseUp(objActiveControl, e)
                Case GetType(TabsKC)
                    TabsKC_TabChanged(objActiveControl, blnEditLabels, e)
                Case GetType(ButtonImgKC)
                    ButtonImgKC_MouseUp(objActiveControl)
                Case GetType(CheckBoxKC)
                    CheckBoxKC_MouseUp(objActiveControl, blnEditLabels)
                Case GetType(ComboBoxKC)
                Case GetType(NumericUpDownBoxKC)
                    NumericUpDownBoxKC_MouseUp(objActiveControl, e)
                Case GetType(ButtonTxtKC)
                    ButtonTxtKC_MouseUp(objActiveControl, blnEditLabels)
                Case GetType(SideButtonKC)
                    SideButtonKC_MouseUp(objActiveControl, blnEditLabels)
                Case GetType(PictureIndexerKC)
                    PictureIndexerKC_MouseUp(objActiveControl, e)
                Case GetType(RadioButtonKC)
                    RadioButtonKC_MouseUp(objActiveControl, e)
            End Select
        End If
        If objActiveControl Is Nothing Then
            objActiveControl = FindFormControl(blnEditLabels, e)
        End If
        ' FormControls_MouseUp runs for any hit, including one already handled by a type-specific
        ' handler above.
        If objActiveControl IsNot Nothing Then
            FormControls_MouseUp()
        End If
        MouseIsDown = False
        MouseOverName = ""

        ' Refresh forces a synchronous repaint of PIX so the new state shows at once.
        PIX.Refresh()
    End Sub
    Private Function FindFormControl(blnEditLabel As Boolean, e As MouseEventArgs)
        For Each [COBJ] In colControlsForm
            If TypeOf ([COBJ]) Is FormFrameKC And e.X > Me.Width - 200 Then Continue For
            ' FormFrameKC objects are never hit-tested, whatever the X position.
            If TypeOf ([COBJ]) Is FormFrameKC Then Continue For
            Dim Cobj_sub = [COBJ]
            If (e.X > Cobj_sub.left And e.X < (Cobj_sub.left + Cobj_sub.Width)) AndAlso (e.Y > Cobj_sub.top And e.Y < (Cobj_sub.top + Cobj_sub.height)) Then
                If [COBJ].visible = True Then
                    If [COBJ].VisibleEnabledOnExpandedOnly = True Then
                        If IsExpanded = False Then GoTo L1
                        Return [COBJ]
                    ElseIf [COBJ].VisibleEnabledOnRetractedOnly = True Then
                        If IsExpanded = True Then GoTo L1
                        Return [COBJ]
                    ElseIf [COBJ].visible = True Then
                        Return [COBJ]
                    End If
                End If
            End If
L1:
            Cobj_sub = Nothing
        Next
' If no control matched, the function returns Nothing.
Exit Function
    End Function
End Class
