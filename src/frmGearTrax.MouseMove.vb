' Handles mouse movement over the picScreen drawing surface: it picks a cursor, resizes the form
' while an edge drag is under way, and applies whichever view tool is checked, repainting as it
' goes. Movement is applied in steps. After a tool uses the offset from sngMouseDownX and
' sngMouseDownY, it copies the current point back into them, so the next event adds only the new
' step. Per-view state lives in the cI, sngZeroX, sngZeroY, sngNS and sngEW arrays, all indexed by
' the same tab-derived index. Several early returns can end the handler before the later tools
' run, for instance when the readout is on but no active position is set.
Partial Public Class frmGearTrax
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Check states of the view tools; this handler reads them to decide what a drag does, and more
    ''' than one tool can act on the same event.
    ''' </summary>
    Dim tlsZoomAreaCheckState As CheckState
    Dim tlsZoomInOutCheckState As CheckState
    Dim tlsRotateTheViewCheckState As CheckState
    Dim tlsPanCheckState As CheckState
    Dim tlsDriveCheckState As CheckState
    ''' <summary>
    ''' Per-view arrays indexed by scrIndex; cI divides pixel offsets when converting to model units
    ''' and is kept between 0.001 and 1000 by the zoom tool, while sngZeroX and sngZeroY are the
    ''' pixel origin that pan and zoom shift.
    ''' </summary>
    Public cI() As Single
    Public sngZeroX() As Single
    Public sngZeroY() As Single
    Public sngNS() As Single 'North/South position
    Public sngEW() As Single 'East/West position
    Dim sngX, sngY As Single 'x and y position readouts
    ''' <summary>
    ''' True once a zoom-area frame has been drawn, so the next move erases it by drawing it again
    ''' before drawing the new one.
    ''' </summary>
    Dim blnZoomBox As Boolean
    ''' <summary>
    ''' Drag anchor compared against Control.MousePosition, so it must hold screen coordinates.
    ''' </summary>
    Dim m_pntMouseDown As Point
    ''' <summary>
    ''' When True, rotate, drive and pan change their values without repainting; the zoom in/out
    ''' tool repaints regardless.
    ''' </summary>
    Dim blnWaitForRefresh As Boolean

    ''' <summary>
    ''' Runs on every move whether or not a button is held; button state comes from blnLMouseDown,
    ''' blnMMouseDown and blnRMouseDown rather than from e.Button.
    ''' </summary>
    Private Sub picScreen_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picScreen.MouseMove
        'The graphics that performs dragging action will kill mouse events
        'through Microsofts's default internal method overloading - drawing
        'directly to the screen is the only work-around to maintain Mouse Events and still
        'support dragging, unfortunately the graphics looks like the tether line symbol

        Dim sbStatusStringX, sbStatusStringY As String
        Using penTetherLine As New Pen(Color.Black, 1)

        ' With no assembly positions the cursor falls back to an arrow, and the handler later
        ' returns before the zoom, drive and pan tools.
        If objAssemblyGearTeq.colAssyPositions.Count = 0 Then
            picScreen.Cursor = Cursors.Arrow
        End If

        ' Index 9 is replaced by the last selected tab index, so that tab reuses another view's
        ' scale, origin and rotation entries.
        Dim scrIndex As Short = tabGearTraxSelectedIndex
        If scrIndex = 9 Then scrIndex = tabGearTraxLastSelectedIndex

        ' A No cursor left from an earlier state is turned back into a crosshair.
        If picScreen.Cursor = Cursors.No Then picScreen.Cursor = Cursors.Cross

        ' The edge flags tested here are only updated further down, so the cursor chosen reflects
        ' the edge state found on the previous move.
        If objOptions.Tether_Graphics_Form = False Then
            If OverLeftEdgeGFX = True And OverBottomEdgeGFX = True Then
                picScreen.Cursor = Cursors.SizeNESW
            ElseIf OverRightEdgeGFX = True And OverBottomEdgeGFX = True Then
                picScreen.Cursor = Cursors.SizeNWSE
            ElseIf OverLeftEdgeGFX = True Then
                picScreen.Cursor = Cursors.SizeWE
            ElseIf OverRightEdgeGFX = True Then
                picScreen.Cursor = Cursors.SizeWE
            ElseIf OverBottomEdgeGFX = True Then
                picScreen.Cursor = Cursors.SizeNS
            ElseIf e.Y > 50 Then ' compensates for menus
                picScreen.Cursor = Cursors.Cross
            Else
                picScreen.Cursor = Cursors.Arrow
            End If
        End If


        If objOptions.Tether_Graphics_Form = False Then
            ' Screen coordinates of the cursor, used by the west-side resizes so the left edge
            ' follows the cursor while RightEdge stays fixed.
            Dim MouseX As Short = Cursor.Position.X
            Dim MouseY As Short = Cursor.Position.Y
            '-------------------------------------------------------------------
            Select Case ResizeBy
                Case ResizeGTX.NW
                    Exit Sub
                Case ResizeGTX.N
                    Exit Sub
                Case ResizeGTX.NE
                    Exit Sub
                Case ResizeGTX.SE
                    ' Grows the form by the movement since the last event, then moves the
                    ' reference to the current point; e.g. a reference X of 600 and e.X of 620
                    ' widen the form by 20.
                    Dim sz1 As Size = MinimumSize
                    Me.Width = Me.Width + e.X - sngMouseDownX
                    sngMouseDownX = e.X
                    Me.Height = Me.Height + e.Y - sngMouseDownY
                    sngMouseDownY = e.Y
                    Exit Sub
                Case ResizeGTX.SW
                    Dim sz2 As Size = MinimumSize
                    ' Width comes from the fixed RightEdge; e.g. RightEdge 900 and cursor at 300
                    ' give width 600 with Left 300. If that would not exceed the minimum width,
                    ' the form is pinned to its minimum and Left is left alone.
                    If sz2.Width < RightEdge - MouseX Then
                        Me.Width = RightEdge - MouseX
                        Me.Left = MouseX
                        sngMouseDownX = e.X
                    Else
                        Me.Width = sz2.Width
                    End If
                    Me.Height = Me.Height + e.Y - sngMouseDownY
                    sngMouseDownY = e.Y
                    Exit Sub
                Case ResizeGTX.E
                    Me.Width = Me.Width + e.X - sngMouseDownX
                    sngMouseDownX = e.X
                    Exit Sub
                Case ResizeGTX.S
                    Me.Height = Me.Height + e.Y - sngMouseDownY
                    sngMouseDownY = e.Y
                    Exit Sub
                ' Same as the SW case but horizontal only, and here Left is set before Width.
                Case ResizeGTX.W
                    Dim sz2 As Size = MinimumSize
                    If sz2.Width < RightEdge - MouseX Then
                        Me.Left = MouseX
                        Me.Width = RightEdge - MouseX
                        sngMouseDownX = e.X
                    Else
                        Me.Width = sz2.Width
                    End If
                    Exit Sub
            End Select

            '----------------------------------------------------------------------------------

            If e.X < 8 Then
                OverLeftEdgeGFX = True
            Else
                OverLeftEdgeGFX = False
            End If

            ' The left, right and bottom flags each mark an 8-pixel band and feed the cursor
            ' choice at the start of the next event.
            If e.X > Me.Width - 8 Then
                OverRightEdgeGFX = True
            Else
                OverRightEdgeGFX = False
            End If

            If e.Y > Me.Height - 8 Then
                OverBottomEdgeGFX = True
            Else
                OverBottomEdgeGFX = False
            End If

            If blnLMouseDown = True Then
                If OverRightEdgeGFX = True And OverBottomEdgeGFX = True Then
                ElseIf OverLeftEdgeGFX = True And OverBottomEdgeGFX = True Then
                ElseIf OverRightEdgeGFX = True Then
                ElseIf OverBottomEdgeGFX = True Then
                ElseIf OverLeftEdgeGFX = True Then
                ElseIf OverTopEdgeGFX = True Then
                Else
                End If
            End If
        End If

        ' Last client-space mouse position, stored on every move regardless of tool.
        MSX2 = e.X
        MSY2 = e.Y

        ' The readout subtracts the origin and the active position's pixel offset, then divides by
        ' sngX or sngY times cI; e.g. e.X 250, origin 50, dblX 1, sngX 100, cI 1 give x = 1. y is
        ' negated for display because screen Y grows downward, and d is twice r.
        If blnRMouseDown = False AndAlso objOptions.Show_XY_Readout = True Then
            Dim objB As Object
            objB = objActiveComponent

            ' A zero divisor or missing active position returns from the whole handler, not just
            ' this block, so rotate, zoom, drive and pan are also skipped while the readout is on.
            If sngX = 0 Or sngY = 0 Or cI(scrIndex) = 0 Then
                Exit Sub
            Else
                If objActivePosition Is Nothing Then
                    Exit Sub
                End If
                Dim x, y, z As Single
                x = (e.X - sngZeroX(scrIndex) - objActivePosition.dblX * sngX * cI(scrIndex)) / (sngX * cI(scrIndex))
                y = (e.Y - sngZeroY(scrIndex) - objActivePosition.dblY * sngY * cI(scrIndex)) / (sngY * cI(scrIndex))
                z = Math.Sqrt(x ^ 2 + y ^ 2)
                sbStatusStringX = "x:" & Format(x * objB.INCH, objB.strDecimals) & "  y:" & Format(-y * objB.INCH, objB.strDecimals) & "  r:" & Format(z * objB.INCH, objB.strDecimals) & "  d:" & Format(z * objB.INCH * 2, objB.strDecimals)
                sbStatusStringY = ""
                DrawStatusText(sbStatusStringX)
            End If
        End If

        'rotate view
        If tlsRotateTheViewCheckState = CheckState.Checked And (blnLMouseDown = True Or blnMMouseDown = True) Then
            ' Adds the drag offset divided by Mouse_Drag_Speed and rounds to a whole number each
            ' event; e.g. a 12-pixel upward move at speed 4 adds 3, while a 1-pixel move adds
            ' 0.25, which rounds back off.
            sngNS(scrIndex) = sngNS(scrIndex) + (sngMouseDownY - e.Y) / objOptions.Mouse_Drag_Speed
            sngEW(scrIndex) = sngEW(scrIndex) - (sngMouseDownX - e.X) / objOptions.Mouse_Drag_Speed
            sngNS(scrIndex) = Math.Round(sngNS(scrIndex), 0)
            sngEW(scrIndex) = Math.Round(sngEW(scrIndex), 0)
            sngMouseDownX = e.X
            sngMouseDownY = e.Y
            If Not picScreen Is Nothing Then
                If blnWaitForRefresh = False Then
                    picScreen.Refresh()
                End If
            End If
        End If

        Dim objActive As Object
        ' Both branches take objActiveComponent; outside the ComponentActive state the handler
        ' returns when none is set.
        If ComponentActive() = ComponentActiveType.ComponentActive Then
            objActive = objActiveComponent
        Else
            If objActiveComponent Is Nothing Then Exit Sub
            objActive = objActiveComponent
        End If

        ' Anything drawn through this Graphics goes straight onto picScreen and is lost on its
        ' next Refresh.
        Using grpScreen As Graphics = picScreen.CreateGraphics

            '-------------------------------------------------
            If blnRMouseDown = True Then
                ' Right drag measures from the anchor: the refresh clears the previous readout,
                ' then the offsets and length are converted with sngX, sngY and cI and shown in
                ' the active component's units. The angle is taken with both Y values negated so
                ' it follows the upward-positive readout convention.
                If Not (picScreen Is Nothing) Then picScreen.Refresh()
                With objActive
                    Dim x, y, z As Single
                    If sngX = 0 Or sngY = 0 Or cI(scrIndex) = 0 Then Exit Sub
                    x = (e.X - sngMouseDownX) / (sngX * cI(scrIndex))
                    y = (e.Y - sngMouseDownY) / (sngY * cI(scrIndex))
                    z = Math.Sqrt(x ^ 2 + y ^ 2)
                    Dim intAngle = CalculateLineAngle(m_pntMouseDown.X, -m_pntMouseDown.Y, Control.MousePosition.X, -Control.MousePosition.Y)
                    sbStatusStringX = " X:" & Format(x * .INCH, .strDecimals) & .LengthUnits & " Y:" & Format(-y * .INCH, .strDecimals) & .LengthUnits
                    sbStatusStringY = " Length:" & Format(z * .INCH, .strDecimals) & .LengthUnits & " Angle:" & Format(intAngle, "0.000")
                    Using b As New SolidBrush(Me.ForeColor)
                        Using f As New Font("Lucida Console", 9, FontStyle.Bold)
                            Using sf As New StringFormat
                                grpScreen.DrawString(sbStatusStringX & "   " & sbStatusStringY, f, b, 20, picScreen.Height - 20, sf)
                            End Using
                        End Using
                    End Using
                    ' The reversible line runs in screen coordinates from the anchor to the
                    ' cursor, over the freshly repainted surface.
                    ControlPaint.DrawReversibleLine(m_pntMouseDown, Control.MousePosition, Color.Green)
                    grpScreen.Dispose()
                    penTetherLine.Dispose()
                End With
                ' Handling ends here, so no other tool acts while the right button is down.
                Exit Sub
            End If
            '------------------------------------------------------------
            If objAssemblyGearTeq.colAssyPositions.Count = 0 Then Exit Sub
            ' The first entry of the 1-based collection is the position the drive tool turns.
            Dim objPosition As Object = objAssemblyGearTeq.colAssyPositions.Item(1)
            If objPosition Is Nothing Then Exit Sub
            ' drive object and move tether point accordingly


            If tlsZoomAreaCheckState = CheckState.Checked Then
                ' Static, so the previous frame survives between events and can be redrawn to
                ' erase it.
                Static sngLastBoxX, sngLastBoxY, sngLastBoxW, sngLastBoxH As Single
                Dim X1 As Integer
                Dim Y1 As Integer
                Dim X2 As Integer
                Dim Y2 As Integer

                X1 = Control.MousePosition.X
                Y1 = Control.MousePosition.Y
                X2 = m_pntMouseDown.X
                Y2 = m_pntMouseDown.Y

                If blnLMouseDown = True Then
                    Dim Xa As Single
                    Dim Ya As Single
                    Dim Wa As Single
                    Dim Ha As Single
                    ' Normalises the frame so width and height are never negative; e.g. anchor
                    ' (300,200) and cursor (100,250) give X 100, W 200, Y 200, H 50.
                    If X2 > X1 Then
                        Xa = X1
                        Wa = X2 - X1
                    Else
                        Xa = X2
                        Wa = (-X2 + X1)
                    End If
                    If Y2 > Y1 Then
                        Ya = Y1
                        Ha = Y2 - Y1
                    Else
                        Ya = Y2
                        Ha = (-Y2 + Y1)
                    End If

                    Dim pntNow As Point = Control.MousePosition

                    If blnZoomBox = True Then
                        ' Drawing the same reversible frame again restores the screen beneath it,
                        ' erasing the old box.
                        ControlPaint.DrawReversibleFrame(New Rectangle(sngLastBoxX, sngLastBoxY, sngLastBoxW, sngLastBoxH), Color.Gray, FrameStyle.Thick)
                    End If

                    ControlPaint.DrawReversibleFrame(New Rectangle(Xa, Ya, Wa, Ha), Color.Gray, FrameStyle.Thick)


                    sngLastBoxX = Xa
                    sngLastBoxY = Ya
                    sngLastBoxW = Wa
                    sngLastBoxH = Ha
                    blnZoomBox = True
                End If
            End If

            ' Scales cI by the ratio of the last point's distance from the active position's dblX,
            ' dblY to the current point's, then clamps it. The origin is rescaled about the
            ' picture centre so the point under the centre stays put; e.g. cI 2 to 4, height 400
            ' and sngZeroY 100 give 200 - (200 - 100) * 2 = 0.
            If tlsZoomInOutCheckState = CheckState.Checked And blnLMouseDown = True Then
                Dim sngOld, sngDown, sngNow As Single
                sngOld = cI(scrIndex)
                sngDown = Math.Sqrt(((-objActivePosition.dblX) + sngMouseDownX) ^ 2 + ((-objActivePosition.dblY) + sngMouseDownY) ^ 2)
                sngNow = Math.Sqrt(((-objActivePosition.dblX) + e.X) ^ 2 + ((-objActivePosition.dblY) + e.Y) ^ 2)

                'decrease component if mouse is moved down

                cI(scrIndex) = cI(scrIndex) * (sngDown / sngNow * 1)

                If cI(scrIndex) < 0.001 Then cI(scrIndex) = 0.001
                If cI(scrIndex) > 1000 Then cI(scrIndex) = 1000

                sngZeroY(scrIndex) = (picScreen.Height / 2) - ((picScreen.Height / 2 - sngZeroY(scrIndex)) * (cI(scrIndex) / sngOld))
                sngZeroX(scrIndex) = (picScreen.Width / 2) - ((picScreen.Width / 2 - sngZeroX(scrIndex)) * (cI(scrIndex) / sngOld))

                sngMouseDownX = e.X
                sngMouseDownY = e.Y
                If Not picScreen Is Nothing Then
                    picScreen.Refresh()
                End If

            ElseIf tlsZoomInOutCheckState = CheckState.Checked And blnLMouseDown = False Then
                ' dont drive if not mouse down
            End If
            '-------------------------------------------------------------------------
            If tlsDriveCheckState = CheckState.Checked And blnLMouseDown = True Then
                ' find relative angle change
                Dim sngDeltaX, sngDeltaY, sngDeltaA As Single
                ' The summed X and Y offsets are divided by 800 and by cI, so the same drag turns
                ' less at higher cI; e.g. moving 40 right and 40 down at cI 1 raises
                ' sngMateCompensateAngle by 0.1.
                sngDeltaX = (sngMouseDownX - e.X)
                sngDeltaY = sngMouseDownY - e.Y
                sngDeltaA = (sngDeltaX + sngDeltaY) / 800 / cI(scrIndex)
                objPosition.sngMateCompensateAngle = objPosition.sngMateCompensateAngle - sngDeltaA
                sngMouseDownX = e.X
                sngMouseDownY = e.Y
                If Not picScreen Is Nothing Then
                    If blnWaitForRefresh = False Then
                        picScreen.Refresh()
                    End If
                End If
            End If

            'pan
            If (tlsPanCheckState = CheckState.Checked And (blnLMouseDown = True Or blnMMouseDown = True)) Or (blnLMouseDown = True And tlsZoomAreaCheckState = CheckState.Unchecked) Then
                'apply zero offsets of mouse movement while pan checked.
                sngZeroX(scrIndex) = sngZeroX(scrIndex) - sngMouseDownX + e.X
                ' Pan shifts the origin by the drag offset; e.g. sngZeroX 100, last X 50 and e.X
                ' 80 give 130. A left drag reaches here whenever zoom-area is unchecked, but after
                ' rotate, zoom or drive the reference already equals e.X, so the offset is zero.
                sngZeroY(scrIndex) = sngZeroY(scrIndex) - sngMouseDownY + e.Y
                sngMouseDownX = e.X
                sngMouseDownY = e.Y
                If Not picScreen Is Nothing Then
                    If blnWaitForRefresh = False Then
                        picScreen.Refresh()
                    End If
                End If
            End If
            '-------------------------------------------------
            If blnRMouseDown = False AndAlso objOptions.Show_XY_Readout = True Then
                Dim objB As Object
                objB = objActiveComponent

                ' Repeats the readout with the origin as changed by pan and zoom, so the text
                ' matches the view after this event.
                If sngX = 0 Or sngY = 0 Or cI(scrIndex) = 0 Then
                    Exit Sub
                Else
                    If objActivePosition Is Nothing Then
                        Exit Sub
                    End If
                    Dim x, y, z As Single
                    x = (e.X - sngZeroX(scrIndex) - objActivePosition.dblX * sngX * cI(scrIndex)) / (sngX * cI(scrIndex))
                    y = (e.Y - sngZeroY(scrIndex) - objActivePosition.dblY * sngY * cI(scrIndex)) / (sngY * cI(scrIndex))
                    z = Math.Sqrt(x ^ 2 + y ^ 2)
                    sbStatusStringX = "x:" & Format(x * objB.INCH, objB.strDecimals) & "  y:" & Format(-y * objB.INCH, objB.strDecimals) & "  r:" & Format(z * objB.INCH, objB.strDecimals) & "  d:" & Format(z * objB.INCH * 2, objB.strDecimals)
                    sbStatusStringY = ""
                    DrawStatusText(sbStatusStringX)
                End If
            End If
            grpScreen.Dispose()

            ' The picture's tooltip is cleared on every move.
            ToolTip1.SetToolTip(picScreen, "")
        End Using
        End Using
    End Sub
End Class
