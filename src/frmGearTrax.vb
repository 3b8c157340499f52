' Paints the gear assembly's graphics screen: a gradient background, the overlay controls, and
' then, unless a resize is under way, every assembly position's component in a view set up in
' inches. The selected tab index picks the shared view state: origin pixels in sngZeroX/sngZeroY,
' view angles in sngEW/sngNS and scale in cI. Internal, face and rack spur gears and both spline
' kinds have their tooth outlines built here from one-tooth profile arrays, rotated tooth by tooth
' and passed through RotatePoint3d. External spurs, bevels, sprockets, belts, worms and the other
' part types are handed to their own drawing routines. Pens are created at the start of each paint
' and disposed at the end, and blnWaitForRefresh is True while the geometry is drawn.
Imports System.Drawing.Drawing2D
Imports System.Math

Partial Public Class frmGearTrax
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every repaint of picScreen and reads and writes form-level view state, so anything
    ''' that changes the origin, angles, scale, active position or overlay controls must invalidate
    ''' picScreen to be seen.
    ''' </summary>
    Private Sub picScreen_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picScreen.Paint
        Dim x3 As Single, y3 As Single, intZ As Single, r As Single, XR As Single, YR As Single
        Dim FirstX As Single, FirstY As Single, EndX As Single, EndY As Single, PointX As Single, PointY As Single
        Dim LastX As Single, LastY As Single, lastx3 As Single, lasty3 As Single
        Dim A As Single, arTR1 As Single, Backlash_Offset As Double
        Dim i As Integer, idx As Integer, Start As Integer, TeethTOGO As Integer, intLastPoint As Short, Subs As Short
        Dim a0 As Single, a1 As Single, a2 As Single, Radius As Single
        Dim InX1 As Single, InY1 As Single, InX2 As Single, InY2 As Single
        Dim OutX1 As Single, OutY1 As Single, OutX2 As Single, OutY2 As Single
        Dim OffSetBasePoint As Double, OffSetX As Single, RuckInchDivSHAFT As Single, RackBaseOffset As Double
        Dim RackX1 As Single, RackY1 As Single, RackX2 As Single, RackY2 As Single, startY As Single, CenterY As Single
        Dim FirstAddX As Single, FirstAddY As Single, LastAddX As Single, LastAddY As Single
        Dim xx As Double, yy As Double
        Dim objAPPlanet2 As AssyPosition, objAPPlanet3 As AssyPosition, objPlanetGear2 As Spur, objPlanetGear3 As Spur
        Dim dblWormLength_SI As Double, dblWormLength_SO As Double
        Dim colGT As Object

        ' Index 9 has no view state of its own: while it is selected, the arrays are read at the
        ' last other tab's index, and only other tabs update tabGearTraxLastSelectedIndex. For
        ' example, moving from tab 3 to tab 9 keeps drawing with sngZeroX(3), sngEW(3) and cI(3).
        Dim Indx As Short = tabGearTraxSelectedIndex
        If tabGearTraxSelectedIndex <> 9 Then
            tabGearTraxLastSelectedIndex = Indx
        End If
        If Indx = 9 Then
            Indx = tabGearTraxLastSelectedIndex
        End If
        ' cI multiplies every drawn coordinate, so a zero scale would collapse the whole drawing
        ' onto the origin; 1 is forced before any use.
        If cI(Indx) = 0 Then
            cI(Indx) = 1
        End If
        ' Both overlay frames are resized to the form on every paint, so their controls lay out
        ' against the current size whichever mode is active.
        FormFrameGraphicsScreen.Height = Me.Height
        FormFrameGraphicsScreen.Width = Me.Width
        FormFrameGraphicsScreenTopless.Width = Me.Width
        FormFrameGraphicsScreenTopless.Height = Me.Height

        ' The background is only filled when there are positions to draw. The vertical gradient
        ' runs from the style's upper colour at the top to its lower colour at the form's full
        ' height.
        If objAssemblyGearTeq.colAssyPositions.Count > 0 Then
            Using BackBrush As New LinearGradientBrush(New Point(0, 0), New Point(0, Me.Height), objOptions.Style.Color_Graphics_Screen_Upper, objOptions.Style.Color_Graphics_Screen_Lower)
                e.Graphics.FillRectangle(BackBrush, 0, 0, Me.Width, Me.Height)
            End Using
        End If

        ' Tethered mode pins the toolbar 5 pixels from the top and draws the topless control set;
        ' otherwise the regular set is drawn. Controls are late-bound, and only those whose
        ' visible flag is True are drawn.
        If objOptions.Tether_Graphics_Form Then
            myToolBars.Top = 5
            For Each P2 In colControlsGraphicsScreenTopless
                If P2.visible = True Then
                    P2.draw(e.Graphics)
                End If
            Next
        Else
            For Each P2 In colControlsGraphicsScreen
                If P2.visible = True Then
                    P2.draw(e.Graphics)
                End If
            Next
        End If


        ' All geometry is skipped while ResizeBy is anything but None, so a paint during a resize
        ' shows only the background and overlay controls. The menu state and the cutter or
        ' transverse view settings are applied before any drawing.
        If ResizeBy = Scale_Direction.None Then
            SetMenuEnables()
            If tlsNormalToCutterChecked = CheckState.Checked Then
                NormalToCutter()
            ElseIf tlsTransverseViewChecked = CheckState.Checked Then
                NormalToTransverseView()
            End If
            blnWaitForRefresh = True

            ' The shared field g points at this paint's Graphics, and every drawing call below
            ' goes through it.
            g = e.Graphics
            Dim r3 As Rectangle
            ' Both clip rectangles keep a 5-pixel margin on each side. The tethered one starts at
            ' the top and stops 5 pixels short of the bottom; for an 800 by 600 form it is (5, 0,
            ' 790, 595).
            If objOptions.Tether_Graphics_Form Then
                r3 = New Rectangle(5, 0, Me.Width - 10, Me.Height - 5)
            Else
                r3 = New Rectangle(5, 26, Me.Width - 10, Me.Height - 34)
            End If

            ' The DPI values are kept in shared fields; pixel measures below are turned into
            ' inches by dividing by them.
            sngX = g.DpiX
            sngY = g.DpiY
            Start = 0
            ' While the mouse is held down, HighSpeed smoothing keeps dragging responsive;
            ' otherwise the user's Image_Quality option applies. The same flag also suppresses the
            ' spline reference circles further down.
            If blnMouseDownSmoothing Then
                g.SmoothingMode = SmoothingMode.HighSpeed
            Else
                g.SmoothingMode = objOptions.Image_Quality
            End If
            ' With PageUnit set to Inch, every coordinate and pen width below is in inches. The
            ' origin, stored in pixels, is therefore divided by the DPI before it is applied as a
            ' translation.
            g.PageUnit = GraphicsUnit.Inch
            g.TranslateTransform(sngZeroX(Indx) / g.DpiX, sngZeroY(Indx) / g.DpiX)
            ' The clip is r3 within the area being painted. The untethered rectangle starts 26
            ' pixels down and ends 8 pixels above the bottom, so geometry never paints over those
            ' strips.
            ' r3 is in pixels and is set after the transform, in its inches, as Mono's GDI+ keeps a clip in the
            ' units it was given and would read the pixels as inches once PageUnit changes.
            r3.Intersect(e.ClipRectangle)
            ' The clip is given in the translated inch space, so the origin offset is subtracted
            ' from its position. At 96 DPI with origin (480, 300), the untethered left edge of 5
            ' pixels becomes 5/96 − 5 ≈ −4.948 inches.
            g.SetClip(New RectangleF(r3.X / g.DpiX - sngZeroX(Indx) / g.DpiX, r3.Y / g.DpiY - sngZeroY(Indx) / g.DpiX, r3.Width / g.DpiX, r3.Height / g.DpiY), CombineMode.Replace)

            ' Pen widths are pixel counts divided by DpiX, so each pen keeps a fixed on-screen
            ' thickness under the inch page unit; 2/DpiX is two pixels wide. myPen6's width comes
            ' from the Line_Weight option.
            Dim myPenImageLines As New Pen(Color.Black, 2 / g.DpiX)
            Dim myPenProblem As New Pen(Color.Blue, 1 / g.DpiX)
            Dim myPenParab As New Pen(Color.Red, 1 / g.DpiX)
            Dim myPenParab0 As New Pen(Color.Magenta, 1 / g.DpiX)
            Dim myPen6 As New Pen(Color.Black, objOptions.Line_Weight.GetHashCode / g.DpiX)
            Dim myPenPitchLine As New Pen(Color.Black, 1 / g.DpiX)
            myPenPitchLine.DashPattern = sngArray1

            ' The pitch-line and base-line pens take their alpha from the style's intensity
            ' options and their dash patterns from the shared sngArray fields.
            Dim myPenPitchLine2 As New Pen(Color.FromArgb(objOptions.Style.Color_Pitch_Line_Intensity.GetHashCode, objOptions.Style.Color_Pitch_Line), 1 / g.DpiX)
            myPenPitchLine2.DashPattern = sngArray2

            Dim myPens = New Pen(Color.Black, 1 / g.DpiX)
            myPens.DashPattern = sngArray5
            Dim myPensC = New Pen(Color.Black, 1 / g.DpiX)
            myPensC.DashPattern = sngArray6

            Dim myPenBase As New Pen(Color.FromArgb(objOptions.Style.Color_Base_Line_Intensity.GetHashCode, objOptions.Style.Color_Base_Line), 1 / g.DpiX)
            myPenBase.DashPattern = sngArray3

            Dim myPenCAs = New Pen(Color.LightGray, 1 / g.DpiX)
            myPenCAs.DashPattern = sngArray4

            If cI(Indx) = 0 Then
                cI(Indx) = 1
                sngZeroX(Indx) = Me.picScreen.Width / 2
                sngZeroY(Indx) = Me.picScreen.Height / 2
            End If
            ' An origin of exactly (0, 0) is treated as unset and is moved to the centre of
            ' picScreen; for a 960 by 600 picture box that is (480, 300).
            If sngZeroX(Indx) = 0 And sngZeroY(Indx) = 0 Then
                sngZeroX(Indx) = Me.picScreen.Width / 2
                sngZeroY(Indx) = Me.picScreen.Height / 2
            End If
            ' Each view angle is brought back by at most one turn, so 370 becomes 10 and −15
            ' becomes 345, while 360 itself is kept. Only values within one extra turn end up
            ' inside 0 to 360.
            If sngNS(Indx) > 360 Then sngNS(Indx) -= 360
            If sngNS(Indx) < 0 Then sngNS(Indx) += 360
            If sngEW(Indx) > 360 Then sngEW(Indx) -= 360
            If sngEW(Indx) < 0 Then sngEW(Indx) += 360
            ' Each position is drawn inside its own Try, so an exception in one component abandons
            ' the rest of that component's drawing, and the loop carries on with the next
            ' position.
            For Each objAssyPosition As AssyPosition In objAssemblyGearTeq.colAssyPositions
                Try
                    colGT = objAssyPosition.objComponent
                    ' A position with no component ends the whole loop, so no position after it is
                    ' drawn in this paint.
                    If colGT Is Nothing Then Exit For
                    ' When nothing is active yet, the first position reached becomes the active
                    ' one. Its coordinates place the XYZ triad drawn after the loop.
                    If objActiveComponent Is Nothing Or objActivePosition Is Nothing Then
                        objActiveComponent = colGT
                        objActivePosition = objAssyPosition
                    End If
                    ' The position's Y is negated so that positive assembly Y points up on screen,
                    ' where GDI+ Y grows downward. x3, y3 and intZ are then the centre used for
                    ' this component, and later branches may move them to a parent's position.
                    x3 = objAssyPosition.dblX
                    y3 = -objAssyPosition.dblY
                    intZ = objAssyPosition.dblZ

                    ' One pen serves all positions; its colour is reset to each part's colour
                    ' here, and the Elliptical branch sets it again.
                    myPen6.Color = colGT.Part_Color
                    ' Sp is the parent position, or Nothing for a root. It drives the rack shift,
                    ' the pulley reset and the bore-mate handling of internal splines.
                    Dim Sp As AssyPosition = objAssyPosition.objParentAssyPosition
                    If TypeOf colGT Is Spur Then
                        With CType(colGT, Spur)
                            If .blnVisible Then
                                Dim Points() As PointF = {}
                                Subs += 1
                                ' myDB is one tooth's profile as a flat array of x, y pairs. Fewer
                                ' than 10 values forces a recalculation and a second fetch,
                                ' because the rack outline reads indices 0 to 9.
                                Dim myDB = .myDB(False, True)
                                If myDB.Count < 10 Then
                                    .Recalculate = True
                                    myDB = .myDB(False, True)
                                End If

                                '========================================================================
                                If .External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                                Else
                                    ' Points gets its entries from the profile pairs. The
                                    ' per-tooth loops below expect one entry for each pair of
                                    ' myDB, with pair i, i+1 written to Points(i/2), and they
                                    ' overwrite every entry for each tooth. Racks skip this
                                    ' because they draw lines straight from myDB.
                                    For i = 0 To myDB.Length - 1 Step 2
                                        AddPoint(Points, myDB(i), myDB(i + 1), cI(Indx))
                                    Next
                                End If
                                ' In planet mode the planetary positions are recomputed once for
                                ' every visible spur, before its overlays and teeth are drawn.
                                If objAssemblyGearTeq.PlanetMode Then objAssemblyGearTeq.SetPlanetaryAPs()
                                '==========================================================================
                                If objOptions.blnShowParabolic And frmSizingIsHandleCreated Then
                                    ' The critical-point parabola overlay is drawn only when the
                                    ' option is on and the sizing form has a handle. A zero XR,
                                    ' start or A2 returned by GetToothThicknessAtCriticalPoint
                                    ' skips it, and each case draws the overshoot curve and the
                                    ' main curve with the same placement.
                                    If .blnIsMePinion Then
                                        If objSpurGear1.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                                            Dim SpLines2() As PointF = Nothing
                                            Dim intSubsectinNumber As Short
                                            Dim critStart As Double, critA2 As Double, critZ As Double, critR As Double, critIr2 As Double, critXR As Double
                                            objSpurSizingp.GetToothThicknessAtCriticalPoint(True, critStart, critA2, critZ, critR, critIr2, critXR, objAPSpurGear2.intSpurSizingMethod)
                                            If critXR <> 0 And critStart <> 0 And critA2 <> 0 Then
                                                ' The pinion overlay sits half a tooth pitch round;
                                                ' a non-zero mate angle adds a quarter turn rounded
                                                ' to whole teeth. With 20 teeth, a = π/20 ≈ 0.157
                                                ' rad, round(20/4) = 5 adds 5/20 · 2π = π/2, and the
                                                ' total is ≈ 1.728 rad.
                                                a = Math.PI / objSpurGear1.intNumberOfTeeth
                                                If objAPSpurGear2.sngMateAngle <> 0 Then
                                                    intSubsectinNumber = Math.Round(objSpurGear1.intNumberOfTeeth / 4)
                                                    a += intSubsectinNumber / objSpurGear1.intNumberOfTeeth * (2 * Math.PI)
                                                End If
                                                ' The backlash in arc minutes is halved and turned
                                                ' into radians: dividing by 120 gives half the value
                                                ' in degrees. 6 arc minutes gives 0.05°, or about
                                                ' 0.000873 rad, signed by the position's backlash
                                                ' direction.
                                                Dim Offset2 As Single = objSpurGear1.dblBacklashArcMin / 120 * (Math.PI / 180) * objAssyPosition.intBackLashDirection
                                                DrawSpline2D(g, myPenParab0, objSpurSizingp.dblMyParabolaOvershoot, critXR, 0, 0, 0, objAPSpurGear2.sngMateAngle, 0, 0, objAPSpurGear1.dblX, objAPSpurGear1.dblY, objAPSpurGear1.dblZ, objAPSpurGear1.sngMateCompensateAngle + a + Offset2, sngEW(Indx), sngNS(Indx), cI(Indx) / objSpurGear1.Inch, 0.25, SpLines2, False)
                                                DrawSpline2D(g, myPenParab0, objSpurSizingp.dblMyParabola, critXR, 0, 0, 0, objAPSpurGear2.sngMateAngle, 0, 0, objAPSpurGear1.dblX, objAPSpurGear1.dblY, objAPSpurGear1.dblZ, objAPSpurGear1.sngMateCompensateAngle + a + Offset2, sngEW(Indx), sngNS(Indx), cI(Indx) / objSpurGear1.Inch, 0.25, SpLines2, True)
                                            End If
                                        End If
                                    Else
                                        If objSpurGear2.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                                            Dim SpLines2() As PointF = Nothing
                                            Dim critStart As Double, critA2 As Double, critZ As Double, critR As Double, critIr2 As Double, critXR As Double
                                            objSpurSizingg.GetToothThicknessAtCriticalPoint(True, critStart, critA2, critZ, critR, critIr2, critXR, objAPSpurGear2.intSpurSizingMethod)
                                            If critXR <> 0 And critStart <> 0 And critA2 <> 0 Then
                                                ' With no mate angle, a gear with an odd tooth count
                                                ' is turned a half turn (π), and one with an even
                                                ' count is turned π − π/N. For example, 30 teeth
                                                ' give π − 0.1047 ≈ 3.037 rad.
                                                If objAPSpurGear2.sngMateAngle = 0 Then
                                                    a = Math.PI / objSpurGear2.intNumberOfTeeth
                                                    If IsOdd(objSpurGear2.intNumberOfTeeth) Then
                                                        a = Math.PI
                                                    Else
                                                        a = -a + Math.PI
                                                    End If
                                                Else
                                                    a = -Math.PI / objSpurGear2.intNumberOfTeeth
                                                    ' Math.Round rounds halves to even, so the tooth
                                                    ' count is not always rounded up. With 40 gear teeth
                                                    ' and 20 pinion teeth, round(20 − 5) = 15 gives
                                                    ' −π/40 + 15/40 · 2π ≈ 2.278 rad; with 10 and 10,
                                                    ' round(5 − 2.5) = round(2.5) = 2.
                                                    Dim intSubectionNumberPlusHalf As Short = Math.Round(objSpurGear2.intNumberOfTeeth / 2 - objSpurGear1.intNumberOfTeeth / 4)
                                                    a += intSubectionNumberPlusHalf / objSpurGear2.intNumberOfTeeth * (2 * Math.PI)
                                                End If
                                                Dim Offset2 As Single = objSpurGear2.dblBacklashArcMin / 120 * (Math.PI / 180) * objAssyPosition.intBackLashDirection
                                                If objAPSpurGear2.sngMateAngle = 0 Then
                                                    DrawSpline2D(g, myPenParab0, objSpurSizingg.dblMyParabolaOvershoot, critXR, 0, 0, objAPSpurGear2.dblSpurShaftAngle, 0, 0, 0, objAPSpurGear2.dblX, -objAPSpurGear2.dblY, objAPSpurGear2.dblZ, objAPSpurGear2.sngMateCompensateAngle + a + Offset2, sngEW(Indx), sngNS(Indx), cI(Indx) / objSpurGear2.Inch, 0.25, SpLines2, False)
                                                    DrawSpline2D(g, myPenParab0, objSpurSizingg.dblMyParabola, critXR, 0, 0, objAPSpurGear2.dblSpurShaftAngle, 0, 0, 0, objAPSpurGear2.dblX, -objAPSpurGear2.dblY, objAPSpurGear2.dblZ, objAPSpurGear2.sngMateCompensateAngle + a + Offset2, sngEW(Indx), sngNS(Indx), cI(Indx) / objSpurGear2.Inch, 0.25, SpLines2, True)
                                                Else
                                                    DrawSpline2D(g, myPenParab0, objSpurSizingg.dblMyParabolaOvershoot, critXR, 0, 0, objAPSpurGear2.dblSpurShaftAngle, 0, 0, 0, objAPSpurGear2.dblX, -objAPSpurGear2.dblY, objAPSpurGear2.dblZ, objAPSpurGear2.sngMateCompensateAngle + a + Offset2, sngEW(Indx), sngNS(Indx), cI(Indx) / objSpurGear2.Inch, 0.25, SpLines2, False)
                                                    DrawSpline2D(g, myPenParab0, objSpurSizingg.dblMyParabola, critXR, 0, 0, objAPSpurGear2.dblSpurShaftAngle, 0, 0, 0, objAPSpurGear2.dblX, -objAPSpurGear2.dblY, objAPSpurGear2.dblZ, objAPSpurGear2.sngMateCompensateAngle + a + Offset2, sngEW(Indx), sngNS(Indx), cI(Indx) / objSpurGear2.Inch, 0.25, SpLines2, True)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                If .External_Internal_Rack = Spur.ExternalInternalRack.External Then
                                    DrawSpurExternalTeeth(g, colGT, objAssyPosition, myPen6, Points, myDB, x3, y3, intZ, "Z"c, sngEW(Indx), sngNS(Indx), cI(Indx))
                                ElseIf .External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                    ' Backlash becomes an angle by dividing it by the actual
                                    ' diameter, or by the pitch diameter when no actual diameter
                                    ' is positive. Backlash 0.004 on a 4.0 diameter gives 0.001
                                    ' rad, signed by the backlash direction.
                                    If objAssyPosition.dblDiameterActual(True) > 0 Then
                                        Backlash_Offset = .dblBacklash / 1 / objAssyPosition.dblDiameterActual(True) * objAssyPosition.intBackLashDirection
                                    Else
                                        Backlash_Offset = .dblBacklash / .dblPitchDiameter * objAssyPosition.intBackLashDirection
                                    End If
                                    ' Each tooth's angle is −idx/N · 2π, minus the mate
                                    ' compensation and plus the backlash offset. FirstX/FirstY
                                    ' keep tooth 0's last point, EndX/EndY keep the last tooth's
                                    ' first point, and LastX/PointX keep the current tooth's last
                                    ' and first points for joining the teeth.
                                    For idx = 0 To .intNumberOfTeeth - 1
                                        arTR1 = -idx / .intNumberOfTeeth * Math.PI * 2
                                        arTR1 = arTR1 - objAssyPosition.sngMateCompensateAngle + Backlash_Offset
                                        intLastPoint = Points.Length - 1
                                        For i = 0 To intLastPoint * 2 Step 2
                                            Dim X = myDB(i) * Cos(arTR1) + myDB(i + 1) * Sin(arTR1)
                                            Dim Y = -(myDB(i) * Sin(arTR1) - myDB(i + 1) * Cos(arTR1))
                                            X += x3
                                            Y += y3
                                            ' These corner values are taken after the centre
                                            ' offset but before the view rotation, because
                                            ' DrawArc3dByCSE receives the centre and the view
                                            ' angles and rotates the arc itself.
                                            If idx = 0 And i = intLastPoint * 2 Then
                                                FirstX = X
                                                FirstY = Y
                                            End If
                                            If idx = .intNumberOfTeeth - 1 And i = 0 Then
                                                EndX = X
                                                EndY = Y
                                            End If
                                            If i = intLastPoint * 2 Then
                                                LastX = X
                                                LastY = Y
                                            End If
                                            If i = 0 Then
                                                PointX = X
                                                PointY = Y
                                            End If
                                            XR = X
                                            YR = Y

                                            ' RotatePoint3d applies the view angles to XR and YR
                                            ' in place, using intZ as depth. The result is then
                                            ' scaled by cI and divided by the part's Inch value.
                                            RotatePoint3d(XR, YR, intZ, sngEW(Indx), sngNS(Indx), 1)
                                            Y = YR
                                            X = XR

                                            Points(i / 2).X = X * cI(Indx) / .Inch
                                            Points(i / 2).Y = Y * cI(Indx) / .Inch
                                        Next i
                                        TeethTOGO = UBound(Points)
                                        If Points.Length > 1 Then
                                            ' With a tension of 0, DrawCurve joins the points with
                                            ' straight segments. An offset of Start (0) and UBound
                                            ' segments draws the whole tooth, and a single point
                                            ' is skipped because it has no segment.
                                            g.DrawCurve(myPen6, Points, Start, TeethTOGO, 0)
                                        End If
                                        ' From the second tooth on, an arc around the gear centre
                                        ' joins this tooth's last point to the previous tooth's
                                        ' first point. The arc after the loop closes the ring from
                                        ' tooth 0 back to the last tooth.
                                        If idx <> 0 Then
                                            DrawArc3dByCSE(g, myPen6, "Z"c, LastX, LastY, lastx3, lasty3, x3, y3, 0, 0, intZ, sngEW(Indx), sngNS(Indx), 0, 5, cI(Indx) / .Inch, -1)
                                        End If
                                        lastx3 = PointX
                                        lasty3 = PointY
                                    Next idx
                                    DrawArc3dByCSE(g, myPen6, "Z"c, FirstX, FirstY, EndX, EndY, x3, y3, 0, 0, intZ, sngEW(Indx), sngNS(Indx), 0, 5, cI(Indx) / .Inch, -1)

                                ' The face gear is drawn in four passes: the tooth sections at the
                                ' pitch radius, the same sections at the pitch radius plus the
                                ' face width, seven intermediate sections on the tooth at angle
                                ' zero, and crosswalls. Within each section the first sketch line
                                ' is not drawn; only its rotated endpoints are kept for the
                                ' crosswalls.
                                ElseIf .External_Internal_Rack = Spur.ExternalInternalRack.Face Then
                                    'Draw Face Teeth First
                                    Dim ary = .colFaceGearSketchEntities(0, .dblAddendum, False)

                                    Dim Rp = .dblPitchDiameter / 2
                                    For idx = 0 To .intNumberOfTeeth - 1

                                        ' Unlike the internal gear, the face gear adds the mate
                                        ' compensation. Backlash_Offset is not recalculated in
                                        ' this branch.
                                        arTR1 = -idx / .intNumberOfTeeth * Math.PI * 2

                                        arTR1 = arTR1 + objAssyPosition.sngMateCompensateAngle + Backlash_Offset


                                        Dim i2 As Short = 0
                                        ' The point (Xs, Rp) is rotated by arTR1, and the result
                                        ' goes to DrawLine3dRev2 with its X and Y swapped and the
                                        ' sketch's Y negated as depth.
                                        For Each ln As LineCI In ary
                                            If i2 > 0 Then
                                                Dim Xo = ln.Xs * Cos(arTR1) + Rp * Sin(arTR1)
                                                Dim Yo = -(ln.Xs * Sin(arTR1) - Rp * Cos(arTR1))
                                                Dim Xo1 = ln.Xe * Cos(arTR1) + Rp * Sin(arTR1)
                                                Dim Yo1 = -(ln.Xe * Sin(arTR1) - Rp * Cos(arTR1))
                                                DrawLine3dRev2(g, myPen6, Yo, Xo, -ln.Ys, Yo1, Xo1, -ln.Ye, 0, 0, x3, y3, intZ, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateAngle * (Math.PI / 180), cI(Indx) / .Inch, 1)

                                            Else
                                                Dim Xo = ln.Xs * Cos(arTR1) + Rp * Sin(arTR1)
                                                Dim Yo = -(ln.Xs * Sin(arTR1) - Rp * Cos(arTR1))
                                                Dim Xo1 = ln.Xe * Cos(arTR1) + Rp * Sin(arTR1)
                                                Dim Yo1 = -(ln.Xe * Sin(arTR1) - Rp * Cos(arTR1))
                                                InX1 = Xo
                                                InY1 = Yo
                                                InX2 = Xo1
                                                InY2 = Yo1

                                            End If
                                            i2 = 1
                                        Next

                                    Next idx

                                    ' The outer pass repeats the inner one at radius pitch/2 +
                                    ' face width; its kept endpoints give the outer ends of the
                                    ' crosswalls.
                                    ary = .colFaceGearSketchEntities(.dblFaceWidth, .dblAddendum, False)

                                    Rp = .dblPitchDiameter / 2 + .dblFaceWidth

                                    For idx = 0 To .intNumberOfTeeth - 1

                                        arTR1 = -idx / .intNumberOfTeeth * Math.PI * 2

                                        arTR1 = arTR1 + objAssyPosition.sngMateCompensateAngle + Backlash_Offset


                                        Dim i2 As Short = 0
                                        For Each ln As LineCI In ary
                                            If i2 > 0 Then
                                                Dim Xo = ln.Xs * Cos(arTR1) + Rp * Sin(arTR1)
                                                Dim Yo = -(ln.Xs * Sin(arTR1) - Rp * Cos(arTR1))
                                                Dim Xo1 = ln.Xe * Cos(arTR1) + Rp * Sin(arTR1)
                                                Dim Yo1 = -(ln.Xe * Sin(arTR1) - Rp * Cos(arTR1))
                                                DrawLine3dRev2(g, myPen6, Yo, Xo, -ln.Ys, Yo1, Xo1, -ln.Ye, 0, 0, x3, y3, intZ, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateAngle * (Math.PI / 180), cI(Indx) / .Inch, 1)

                                            Else
                                                Dim Xo = ln.Xs * Cos(arTR1) + Rp * Sin(arTR1)
                                                Dim Yo = -(ln.Xs * Sin(arTR1) - Rp * Cos(arTR1))
                                                Dim Xo1 = ln.Xe * Cos(arTR1) + Rp * Sin(arTR1)
                                                Dim Yo1 = -(ln.Xe * Sin(arTR1) - Rp * Cos(arTR1))
                                                OutX1 = Xo
                                                OutY1 = Yo
                                                OutX2 = Xo1
                                                OutY2 = Yo1

                                            End If
                                            i2 = 1
                                        Next

                                    Next idx

                                    arTR1 = objAssyPosition.sngMateCompensateAngle + Backlash_Offset
                                    ' The intermediate sections sit at each eighth of the face
                                    ' width, measured out from the pitch radius. A face width of
                                    ' 0.8 gives offsets 0.1 to 0.7 added to the pitch radius, and
                                    ' with arTR1 fixed only the tooth at angle zero is drawn.
                                    For idx = 1 To 7
                                        Dim Rp1 = idx / 8 * .dblFaceWidth

                                        ary = .colFaceGearSketchEntities(Rp1, .dblAddendum, False)
                                        Rp1 += .dblPitchDiameter / 2
                                        Dim i2 As Short = 0
                                        For Each ln As LineCI In ary
                                            If i2 > 0 Then
                                                Dim Xo = ln.Xs * Cos(arTR1) + Rp1 * Sin(arTR1)
                                                Dim Yo = -(ln.Xs * Sin(arTR1) - Rp1 * Cos(arTR1))
                                                Dim Xo1 = ln.Xe * Cos(arTR1) + Rp1 * Sin(arTR1)
                                                Dim Yo1 = -(ln.Xe * Sin(arTR1) - Rp1 * Cos(arTR1))
                                                DrawLine3dRev2(g, myPen6, Yo, Xo, -ln.Ys, Yo1, Xo1, -ln.Ye, 0, 0, x3, y3, intZ, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateAngle * (Math.PI / 180), cI(Indx) / .Inch, 1)
                                            End If
                                            i2 = 1
                                        Next
                                    Next
                                    'Draw crosswalls
                                    For idx = 0 To .intNumberOfTeeth - 1

                                        ' The In and Out endpoints hold the values left by the
                                        ' final tooth of each pass, and each crosswall turns them
                                        ' by its own tooth angle. The crosswalls are drawn at the
                                        ' addendum height.
                                        arTR1 = -idx / .intNumberOfTeeth * Math.PI * 2

                                        Dim AddendumZ As Single = .dblAddendum
                                        Dim XoLI = InX1 * Cos(arTR1) + InY1 * Sin(arTR1)
                                        Dim YoLI = -(InX1 * Sin(arTR1) - InY1 * Cos(arTR1))
                                        Dim XoLO = OutX1 * Cos(arTR1) + OutY1 * Sin(arTR1)
                                        Dim YoLO = -(OutX1 * Sin(arTR1) - OutY1 * Cos(arTR1))
                                        DrawLine3dRev2(g, myPen6, YoLI, XoLI, AddendumZ, YoLO, XoLO, AddendumZ, 0, 0, x3, y3, intZ, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateAngle * (Math.PI / 180), cI(Indx) / .Inch, 1)

                                        XoLI = InX2 * Cos(arTR1) + InY2 * Sin(arTR1)
                                        YoLI = -(InX2 * Sin(arTR1) - InY2 * Cos(arTR1))
                                        XoLO = OutX2 * Cos(arTR1) + OutY2 * Sin(arTR1)
                                        YoLO = -(OutX2 * Sin(arTR1) - OutY2 * Cos(arTR1))
                                        DrawLine3dRev2(g, myPen6, YoLI, XoLI, AddendumZ, YoLO, XoLO, AddendumZ, 0, 0, x3, y3, intZ, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateAngle * (Math.PI / 180), cI(Indx) / .Inch, 1)

                                    Next idx
                                ElseIf .External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                                    ' This value is only used in the rack body call below, where
                                    ' it is multiplied by 0.
                                    OffSetBasePoint = .dblBacklash / 2 * Cos(.dblPressureAngle * (Math.PI / 180))
                                    RuckInchDivSHAFT = .Inch
                                    For i = 0 To .intNumberOfTeeth - 1
                                        OffSetX = i * .dblCirclePitch
                                        ' Each rack tooth sits one circular pitch further on,
                                        ' shifted by the mate compensation times the parent's
                                        ' pitch radius, converted from the parent's Inch to the
                                        ' rack's. Without a parent, a radius of 20·CP/(2π) is
                                        ' used; CP = 0.3142 with Inch 1 gives a radius of 1.0.
                                        If Sp IsNot Nothing Then
                                            OffSetX += objAssyPosition.sngMateCompensateAngle * Sp.objComponent.dblPitchDiameter / 2 / Sp.objComponent.inch * .Inch
                                        Else
                                            OffSetX += objAssyPosition.sngMateCompensateAngle * (20 * .dblCirclePitch / Math.PI / 2 * .Inch)
                                        End If
                                        If myDB Is Nothing Then Exit Sub
                                        ' One tooth is traced as a closed outline from myDB
                                        ' indices 0 to 9: a run along x0 from −CP/2, a flank to
                                        ' (x6, y7), an arc to (x8, y9), a line across at x8, then
                                        ' the mirror of all this with the Y values negated, ending
                                        ' at +CP/2. Every Y is shifted by OffSetX.
                                        RackX1 = myDB(0)
                                        RackY1 = -.dblCirclePitch / 2 + OffSetX
                                        RackX2 = myDB(0)
                                        RackY2 = myDB(1) + OffSetX
                                        If i = 0 Then FirstAddX = RackX1 : FirstAddY = RackY1

                                        DrawLine3dRev2(g, myPen6, RackX1, RackY1, 0, RackX2, RackY2, 0, 0, 0, x3, y3, intZ, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateAngle * (Math.PI / 180), cI(Indx) / RuckInchDivSHAFT, 1)
                                        RackX1 = RackX2
                                        RackY1 = RackY2
                                        RackX2 = myDB(6)
                                        RackY2 = myDB(7) + OffSetX
                                        DrawLine3dRev2(g, myPen6, RackX1, RackY1, 0, RackX2, RackY2, 0, 0, 0, x3, y3, intZ, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateAngle * (Math.PI / 180), cI(Indx) / RuckInchDivSHAFT, 1)


                                        startY = myDB(4)
                                        CenterY = myDB(5) + OffSetX

                                        RackX1 = myDB(6)
                                        RackY1 = myDB(7) + OffSetX
                                        RackX2 = myDB(8)
                                        RackY2 = myDB(9) + OffSetX

                                        ' The arc takes its extra points from myDB(4) and myDB(5)
                                        ' plus OffSetX; the mirrored arc below negates myDB(5).
                                        DrawArc3dByCSE(g, myPen6, "Z"c, RackX1, RackY1, RackX2, RackY2, startY, CenterY, x3, y3, intZ, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateAngle, 5, cI(Indx) / RuckInchDivSHAFT, 1)

                                        RackX1 = myDB(8)
                                        RackY1 = -myDB(9) + OffSetX
                                        RackX2 = myDB(8)
                                        RackY2 = myDB(9) + OffSetX

                                        DrawLine3dRev2(g, myPen6, RackX1, RackY1, 0, RackX2, RackY2, 0, 0, 0, x3, y3, intZ, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateAngle * (Math.PI / 180), cI(Indx) / RuckInchDivSHAFT, 1)


                                        startY = myDB(4)
                                        CenterY = -myDB(5) + OffSetX

                                        RackX1 = myDB(8)
                                        RackY1 = -myDB(9) + OffSetX
                                        RackX2 = myDB(6)
                                        RackY2 = -myDB(7) + OffSetX

                                        DrawArc3dByCSE(g, myPen6, "Z"c, RackX1, RackY1, RackX2, RackY2, startY, CenterY, x3, y3, intZ, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateAngle, 5, cI(Indx) / RuckInchDivSHAFT, 1)
                                        RackX1 = myDB(6)
                                        RackY1 = -myDB(7) + OffSetX
                                        RackX2 = myDB(0)
                                        RackY2 = -myDB(1) + OffSetX
                                        DrawLine3dRev2(g, myPen6, RackX1, RackY1, 0, RackX2, RackY2, 0, 0, 0, x3, y3, intZ, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateAngle * (Math.PI / 180), cI(Indx) / RuckInchDivSHAFT, 1)
                                        RackX1 = RackX2
                                        RackY1 = RackY2
                                        RackX2 = myDB(0)
                                        RackY2 = .dblCirclePitch / 2 + OffSetX
                                        LastAddX = RackX2
                                        LastAddY = RackY2

                                        DrawLine3dRev2(g, myPen6, RackX1, RackY1, 0, RackX2, RackY2, 0, 0, 0, x3, y3, intZ, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateAngle * (Math.PI / 180), cI(Indx) / RuckInchDivSHAFT, 1)

                                    Next i


                                    RackX1 = FirstAddX
                                    RackY1 = FirstAddY
                                    RackX2 = objAssyPosition.dblCenterDistanceActual + .dblPitchDepthRack
                                    RackY2 = FirstAddY

                                    ' These lines close the rack body: end walls at the first
                                    ' tooth's start and the last tooth's end, running from the
                                    ' base offset plus the pitch depth out to minus the addendum,
                                    ' and a back edge along the pitch-depth line.
                                    DrawLine3dRev2(g, myPen6, RackBaseOffset + .dblPitchDepthRack, RackY1, 0, RackBaseOffset - .dblAddendum, RackY1, 0, 0, 0, x3, y3, intZ, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateAngle * (Math.PI / 180), cI(Indx) / RuckInchDivSHAFT, 1)

                                    RackX1 = LastAddX
                                    RackY1 = LastAddY

                                    startY = objAssyPosition.dblCenterDistanceActual + .dblPitchDepthRack
                                    CenterY = LastAddY

                                    DrawLine3dRev2(g, myPen6, RackBaseOffset + .dblPitchDepthRack, RackY1, 0, RackBaseOffset + .dblPitchDepthRack, RackY2, 0, 0, 0, x3, y3, intZ, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateAngle * (Math.PI / 180), cI(Indx) / RuckInchDivSHAFT, 1)
                                    DrawLine3dRev2(g, myPen6, RackBaseOffset + .dblPitchDepthRack, CenterY, 0, RackBaseOffset - .dblAddendum, CenterY, 0, 0, 0, x3, y3, intZ, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateAngle * (Math.PI / 180), cI(Indx) / RuckInchDivSHAFT, 1)

                                    ' New Pitch Line
                                    RackY1 = FirstAddY
                                    RackY2 = LastAddY
                                    ' The pitch line spans from the first tooth to the last at the
                                    ' base offset; the second line is moved by the addendum
                                    ' modification.
                                    DrawLine3dRev2(g, myPenPitchLine2, RackBaseOffset, RackY1, 0, RackBaseOffset, RackY2, 0, 0, 0, x3, y3, intZ, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateAngle * (Math.PI / 180), cI(Indx) / RuckInchDivSHAFT, 1)
                                    'Modification
                                    myPenPitchLine2.Color = Color.FromArgb(objOptions.Style.Color_Pitch_Line_Intensity.GetHashCode, objOptions.Style.Color_Pitch_Line)

                                    RackY1 = FirstAddY
                                    RackY2 = LastAddY
                                    DrawLine3dRev2(g, myPenPitchLine2, RackBaseOffset - .dblAddendumModification, RackY1, 0, RackBaseOffset - .dblAddendumModification, RackY2, 0, 0, 0, x3, y3, intZ, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateAngle * (Math.PI / 180), cI(Indx) / RuckInchDivSHAFT, 1)
                                    ' The rack body uses a translucent copy of the part colour
                                    ' (alpha 120). Its length is the tooth count times the
                                    ' circular pitch, and it spans half the face width on each
                                    ' side.
                                    Dim myPenRack = New Pen(Color.FromArgb(120, myPen6.Color), 1 / g.DpiX)

                                    DrawRack3dRev2(g, myPenRack, myPenRack, "Z"c, .dblFaceWidth / 2, -.dblFaceWidth / 2, .dblPitchDepthRack + .dblAddendum, .intNumberOfTeeth * .dblCirclePitch, -.dblAddendum, FirstAddY - OffSetBasePoint * 0, intZ, x3, y3, intZ, sngEW(Indx), sngNS(Indx), .intNumberOfTeeth, RackBaseOffset, .dblCirclePitch, .dblHelicalAngle, .Helix_Direction, objAssyPosition.sngMateAngle, cI(Indx) / .Inch)
                                    myPenRack.Dispose()
                                End If

                                ' Reference circles are drawn only for internal and face gears;
                                ' external gears draw theirs in DrawSpurExternalTeeth. Face gears
                                ' get just a pitch circle.
                                If Not (.External_Internal_Rack = Spur.ExternalInternalRack.Rack Or .External_Internal_Rack = Spur.ExternalInternalRack.External) Then
                                    If .External_Internal_Rack = Spur.ExternalInternalRack.Face Then
                                        DrawCircle3d(g, myPenPitchLine2, .dblPitchDiameter, x3, y3, intZ, 0, sngEW(Indx), sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, False, 0)
                                    Else
                                        Dim SpLines As PointF() = Nothing
                                        ' For this routine the sizes and centre are divided by
                                        ' Inch beforehand and the scale is cI alone, while
                                        ' DrawCircle3d takes raw values with cI/Inch. The shaft
                                        ' and cross-shaft angles tilt the circles.
                                        DrawCircle3dRev3(g, myPenPitchLine2, .dblPitchDiameter / .Inch, 0, 0, 0, 0, objAssyPosition.dblSpurShaftAngle, x3 / .Inch, y3 / .Inch, intZ / .Inch, 0, objAssyPosition.dblSpurCrossShaftAngle, sngEW(Indx), sngNS(Indx), 180, cI(Indx), 0.25, SpLines)
                                        myPens.Color = Color.Gray
                                        myPensC.Color = Color.Gray
                                        DrawCircle3dRev3(g, myPens, .dblMajorDiameter / .Inch, 0, 0, 0, 0, objAssyPosition.dblSpurShaftAngle, x3 / .Inch, y3 / .Inch, intZ / .Inch, 0, objAssyPosition.dblSpurCrossShaftAngle, sngEW(Indx), sngNS(Indx), 60, cI(Indx), 0.25, SpLines)
                                        DrawCircle3dRev3(g, myPensC, .dblMinorDiameter / .Inch, 0, 0, 0, 0, objAssyPosition.dblSpurShaftAngle, x3 / .Inch, y3 / .Inch, intZ / .Inch, 0, objAssyPosition.dblSpurCrossShaftAngle, sngEW(Indx), sngNS(Indx), 60, cI(Indx), 0.25, SpLines)
                                        DrawCircle3dRev3(g, myPenBase, .dblBaseDiameter / .Inch, 0, 0, 0, 0, objAssyPosition.dblSpurShaftAngle, x3 / .Inch, y3 / .Inch, intZ / .Inch, 0, objAssyPosition.dblSpurCrossShaftAngle, sngEW(Indx), sngNS(Indx), 60, cI(Indx), 0.25, SpLines)
                                        ' Only Figure_5 assigns the planet positions. These
                                        ' variables are declared outside the loop, so once set
                                        ' they stay set for later positions in the same paint.
                                        If objAssemblyGearTeq.PlanetMode AndAlso objAssemblyGearTeq.intPlanets > 1 Then
                                            Dim PlanetMode = objAssemblyGearTeq.PlanetMode
                                            Select Case PlanetMode
                                                Case Options.PlanetMode.Figure_5
                                                    objAPPlanet2 = objAPSpurGear2
                                                    objAPPlanet3 = objAPSpurGear3
                                            End Select
                                            Dim Planetary_Distance1 As Single = 0
                                            If objAPPlanet2 IsNot Nothing Then Planetary_Distance1 = objAPPlanet2.dblCenterDistanceActual : objPlanetGear2 = objAPPlanet2.objComponent
                                            Dim Planetary_Distance2 As Single = 0
                                            If objAPPlanet3 IsNot Nothing Then Planetary_Distance2 = Planetary_Distance1 : objPlanetGear3 = objAPPlanet3.objComponent
                                            ' The base angle is the direction from the origin to
                                            ' planet 2, converted from degrees to radians; with no
                                            ' planet 2 it is 0.
                                            Dim ArAngleTR1 As Single = If(objAPPlanet2 Is Nothing, 0, CalculateLineAngle(0, 0, objAPPlanet2.dblX, objAPPlanet2.dblY) * (Math.PI / 180))
                                            If objAPPlanet2 IsNot Nothing AndAlso objAssyPosition.strName = objAPPlanet2.strName Then
                                                ' Extra planets are drawn from index 2 of
                                                ' dblPlanetPositions onward, because the first
                                                ' planet is a real position. Each copy sits at
                                                ' planet 2's centre distance, turned from the base
                                                ' angle by that entry in degrees, with Y negated.
                                                For ipos As Short = 2 To objAssemblyGearTeq.dblPlanetPositions.Length
                                                    Dim deg As Single = objAssemblyGearTeq.dblPlanetPositions(ipos - 1) * (Math.PI / 180)
                                                    If Planetary_Distance1 > 0 Then
                                                        xx = Planetary_Distance1 * Math.Cos((ArAngleTR1 + deg))
                                                        yy = Planetary_Distance1 * -Math.Sin((ArAngleTR1 + deg))
                                                        DrawRoutines.DrawCircle3d(g, myPenPitchLine2, objPlanetGear2.dblBore(objPlanetGear2), xx, yy, intZ, 0, sngEW(Indx), sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, False, 0)
                                                        DrawRoutines.DrawCircle3d(g, myPenBase, objPlanetGear2.dblMajorDiameter, xx, yy, intZ, 0, sngEW(Indx), sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, False, 0)
                                                        DrawRoutines.DrawCircle3d(g, myPenPitchLine2, objPlanetGear2.dblPitchDiameter, xx, yy, intZ, 0, sngEW(Indx), sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, False, 0)
                                                        DrawRoutines.DrawCircle3d(g, myPenBase, objPlanetGear2.dblMinorDiameter, xx, yy, intZ, 0, sngEW(Indx), sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, False, 0)
                                                    End If
                                                    If Planetary_Distance2 > 0 Then
                                                        DrawRoutines.DrawCircle3d(g, myPenPitchLine2, objPlanetGear3.dblBore(objPlanetGear3), xx, yy, intZ, 0, sngEW(Indx), sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, False, 0)
                                                        DrawRoutines.DrawCircle3d(g, myPenBase, objPlanetGear3.dblMajorDiameter, xx, yy, intZ, 0, sngEW(Indx), sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, False, 0)
                                                        DrawRoutines.DrawCircle3d(g, myPenPitchLine2, objPlanetGear3.dblPitchDiameter, xx, yy, intZ, 0, sngEW(Indx), sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, False, 0)
                                                        DrawRoutines.DrawCircle3d(g, myPenBase, objPlanetGear3.dblMinorDiameter, xx, yy, intZ, 0, sngEW(Indx), sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, False, 0)
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                End If

                                LastX = r * Math.Sin(objAssyPosition.sngMateCompensateAngle * (Math.PI / 180)) - r * Math.Cos(objAssyPosition.sngMateCompensateAngle * (Math.PI / 180))
                                LastY = r * Math.Cos(objAssyPosition.sngMateCompensateAngle * (Math.PI / 180)) + r * Math.Sin(objAssyPosition.sngMateCompensateAngle * (Math.PI / 180))
                                Dim myPen66 = New Pen(Color.FromArgb(120, myPen6.Color), 1 / g.DpiX)
                                If (.External_Internal_Rack = Spur.ExternalInternalRack.External) Then
                                    DrawSpurCyclinder3dRev1(g, colGT, objAssyPosition, myPen66, myPen66, "Z"c, sngEW(Indx), sngNS(Indx), cI(Indx))
                                ElseIf .External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                    DrawSpurCyclinder3d(g, colGT, objAssyPosition, myPen66, myPen66, "Z"c, sngEW(Indx), sngNS(Indx), cI(Indx))
                                ElseIf .External_Internal_Rack = Spur.ExternalInternalRack.Face Then
                                    DrawSpurCyclinder3d(g, colGT, objAssyPosition, myPen66, myPen66, "Z"c, sngEW(Indx), sngNS(Indx), cI(Indx))
                                End If
                                If .External_Internal_Rack = Spur.ExternalInternalRack.External Then DrawHub(g, colGT, objAssyPosition, 0, 0, 0, sngEW(Indx), sngNS(Indx), cI(Indx), myPen6, 0)
                                ' GetOverPinMeasurement supplies the radial distance of the pin
                                ' centre. The pin is drawn as an ellipse, reflecting the helix
                                ' angle, together with a tiny circle marking its centre; racks and
                                ' face gears are skipped.
                                If objOptions.Show_Over_Under_Pins And Not (.External_Internal_Rack = Spur.ExternalInternalRack.Rack) And Not (.External_Internal_Rack = Spur.ExternalInternalRack.Face) Then

                                    With CType(colGT, Spur)
                                        Dim amd As Double = GetOverPinMeasurement(.dblPressureAngle, .intNumberOfTeeth, .dblPitchDiameter, .dblPinDiameter, .dblToothThickness, .dblNormalPitch, .dblNormalPressureAngle, .dblHelicalAngle, .dblCirclePitch, .External_Internal_Rack = Spur.ExternalInternalRack.Internal, True, .dblPitchDepthRack)
                                        Dim SpLines As PointF() = Nothing
                                        Dim bl As Double

                                        ' For DIN 867 the shift comes from the upper
                                        ' tooth-thickness allowance in micrometres: /1000 gives
                                        ' mm, /2 halves it, /25.4 gives inches, then ×Inch. 100 µm
                                        ' gives 0.05 mm ≈ 0.00197 in. The sign convention is
                                        ' opposite to the non-DIN half-backlash case.
                                        If .Gear_Standard = Spur.Standards.DIN_867 Then
                                            If objAssyPosition.blnBackLashNormalDirection Then
                                                bl = .intDINUpperToothThicknessAllowance / 1000 / 2 / 25.4 * .Inch
                                            Else
                                                bl = -.intDINUpperToothThicknessAllowance / 1000 / 2 / 25.4 * .Inch
                                            End If
                                        Else
                                            If objAssyPosition.blnBackLashNormalDirection Then
                                                bl = -.dblBacklash / 2
                                            Else
                                                bl = .dblBacklash / 2
                                            End If
                                        End If
                                        ' Internal gears keep the tilt from the shaft angle.
                                        ' External gears negate the ellipse's depth, and when they
                                        ' have a shaft angle, both shapes turn by the negated mate
                                        ' compensation.
                                        If .External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                            DrawEllipse3dRev2(g, myPenParab, .dblPinDiameter, amd, bl, 0, .dblHelicalAngle, 0, objAssyPosition.dblSpurShaftAngle, x3, y3, intZ, objAssyPosition.sngMateCompensateAngle, sngEW(Indx), sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, SpLines)
                                            DrawCircle3dRev2(g, myPenParab, 0.001, amd, bl, 0, 0, 0, x3, y3, intZ, objAssyPosition.sngMateCompensateAngle, sngEW(Indx), sngNS(Indx), 6, cI(Indx) / .Inch, 0.25, SpLines)
                                        Else
                                            If objAssyPosition.dblSpurShaftAngle = 0 Then
                                                DrawEllipse3dRev2(g, myPenParab, .dblPinDiameter, amd, bl, 0, .dblHelicalAngle, 0, 0, x3, y3, -intZ, objAssyPosition.sngMateCompensateAngle, sngEW(Indx), sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, SpLines)
                                                DrawCircle3dRev2(g, myPenParab, 0.001, amd, bl, 0, 0, 0, x3, y3, intZ, objAssyPosition.sngMateCompensateAngle, sngEW(Indx), sngNS(Indx), 6, cI(Indx) / .Inch, 0.25, SpLines)
                                            Else
                                                DrawEllipse3dRev2(g, myPenParab, .dblPinDiameter, amd, bl, 0, .dblHelicalAngle, 0, objAssyPosition.dblSpurShaftAngle, x3, y3, -intZ, -objAssyPosition.sngMateCompensateAngle, sngEW(Indx), sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, SpLines)
                                                DrawCircle3dRev2(g, myPenParab, 0.001, amd, bl, 0, 0, 0, x3, y3, intZ, -objAssyPosition.sngMateCompensateAngle, sngEW(Indx), sngNS(Indx), 6, cI(Indx) / .Inch, 0.25, SpLines)
                                            End If
                                        End If
                                    End With
                                End If
                                ' In Figure_30 planet mode every drawn spur gets a line of action
                                ' with the True flag. Otherwise a line is drawn only while the
                                ' first spur gear is visible.
                                If objAssemblyGearTeq.PlanetMode = Options.PlanetMode.Figure_30 Then
                                    DrawLineOfAction(g, objAssyPosition, sngEW(Indx), sngNS(Indx), cI(Indx), True, a0, a1, a2, Radius)
                                Else
                                    If objSpurGear1.blnVisible Then DrawLineOfAction(g, objAssyPosition, sngEW(Indx), sngNS(Indx), cI(Indx), False, a0, a1, a2, Radius)
                                End If
                            End If
                        End With
                    End If
                    ' Carriers, pulleys, bevels, sprockets, gear belts, worm sets, ACME sets,
                    ' cycloidal and elliptical sets all delegate their own drawing. Most then add
                    ' a hub through DrawHub with the same view angles and scale.
                    If TypeOf colGT Is PlanetCarrier Then
                        PlanetCarrier.RevolveCarrier(objAssemblyGearTeq, objAssyPosition, colGT, 999, g, myPen6, sngEW(Indx), sngNS(Indx), 0, cI(Indx))
                    End If
                    If TypeOf colGT Is BeltPulley Then
                        With CType(colGT, BeltPulley)
                            If Sp Is Nothing Then x3 = 0 : y3 = 0 : intZ = 0
                            BeltPulley.DrawPulley(colGT, objAssyPosition, g, myPen6, sngEW(Indx), sngNS(Indx), 0, cI(Indx))
                            DrawHub(g, colGT, objAssyPosition, 0, 0, 0, sngEW(Indx), sngNS(Indx), cI(Indx), myPen6, 0)
                        End With
                    End If
                    If TypeOf colGT Is Bevel Then
                        With CType(colGT, Bevel)
                            If .blnVisible Then
                                Call Bevel.DrawBevel(colGT, objAssyPosition, g, myPen6, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateCompensateAngle, cI(Indx))
                                DrawHub(g, colGT, objAssyPosition, 0, 0, 0, sngEW(Indx), sngNS(Indx), cI(Indx), myPen6, 0)
                            End If
                        End With
                    End If
                    If TypeOf colGT Is Sprocket Then
                        With CType(colGT, Sprocket)
                            ' Chain number ranges: special geometry or 1 to 28 use the ANSI profile,
                            ' anything else below 45 uses ASME, 45 to 66 use DIN, and 67 to 83 use
                            ' the B92 routine. Above 83 only the hub is drawn.
                            If .Chain_Number = Sprocket.ChainNumber.Special_geometry_ASA Then
                                Sprocket.RevolveSprocketANSI(colGT, objAssyPosition, 999, g, myPen6, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateCompensateAngle, cI(Indx))
                            ElseIf .Chain_Number > 0 And .Chain_Number <= 28 Then
                                Sprocket.RevolveSprocketANSI(colGT, objAssyPosition, 999, g, myPen6, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateCompensateAngle, cI(Indx))
                            ElseIf .Chain_Number < 45 Then
                                ' ASME Rollers
                                Sprocket.RevolveSprocketASME(colGT, objAssyPosition, 999, g, myPen6, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateCompensateAngle, cI(Indx))
                            ElseIf .Chain_Number >= 45 And .Chain_Number < 67 Then
                                'DIN Rollers
                                Sprocket.RevolveSprocketDIN(colGT, objAssyPosition, 999, g, myPen6, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateCompensateAngle, cI(Indx))
                            ' Both B92 ranges call the same routine. The hub is drawn for every
                            ' chain number, including one with no profile routine.
                            ElseIf .Chain_Number >= 67 And .Chain_Number <= 74 Then
                                Sprocket.RevolveSprocketASME_B92_10_15(colGT, objAssyPosition, 999, g, myPen6, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateCompensateAngle, cI(Indx))
                            ElseIf .Chain_Number >= 75 And .Chain_Number <= 83 Then
                                Sprocket.RevolveSprocketASME_B92_10_15(colGT, objAssyPosition, 999, g, myPen6, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateCompensateAngle, cI(Indx))
                            End If
                            DrawHub(g, colGT, objAssyPosition, 0, 0, 0, sngEW(Indx), sngNS(Indx), cI(Indx), myPen6, 0)
                        End With
                    End If

                    If TypeOf colGT Is GearBelt Then
                        With CType(colGT, GearBelt)
                            Call GearBelt.DrawGearBelt(colGT, objAssyPosition, g, myPen6, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateCompensateAngle, cI(Indx))
                            DrawHub(g, colGT, objAssyPosition, 0, 0, 0, sngEW(Indx), sngNS(Indx), cI(Indx), myPen6, 0)
                        End With
                    End If
                    If TypeOf colGT Is WormGearSet Then
                        With CType(colGT, WormGearSet)
                            .DrawWormGearSet(colGT, objAssyPosition, g, myPen6, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateCompensateAngle, cI(Indx))
                        End With
                    End If
                    If TypeOf colGT Is ACMEScrewThreadSet Then
                        Call ACMEScrewThreadSet.DrawACMESet(colGT, objAssyPosition, g, myPen6, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateCompensateAngle, cI(Indx))
                    End If
                    If TypeOf colGT Is CycloidalSet Then
                        CycloidalSet.DrawCycloidalSet(colGT, objAssyPosition, g, myPen6, sngEW(Indx), sngNS(Indx), objAssyPosition.sngMateCompensateAngle, cI(Indx))
                    End If
                    If TypeOf colGT Is Elliptical Then
                        With CType(colGT, Elliptical)
                            myPen6.Color = colGT.Part_Color
                            .DrawEllipticalSet(objAssyPosition, g, myPen6, sngEW(Indx), sngNS(Indx), cI(Indx))
                        End With
                    End If
                    ' A missing profile triggers a full recalculation. Points here is sized with
                    ' scale 1, and every entry is overwritten for each tooth.
                    If TypeOf colGT Is SplineExternal Then
                        With CType(colGT, SplineExternal)
                            If .myDB Is Nothing Then RecalculateALL()
                            Dim myDB = .myDB

                            Dim Points() As PointF = {}
                            Subs += 1

                            For i = 0 To myDB.Length - 1 Step 2
                                AddPoint(Points, myDB(i), myDB(i + 1), 1)
                            Next

                            ' External spline teeth start at angle 0 and advance by 2π/N, plus the
                            ' mate compensation, without the internal gear's sign flip. FirstX
                            ' keeps each tooth's first point, PointX its last point, and LastX the
                            ' last point of tooth 0.
                            For idx = 0 To .intNumberOfTeeth - 1
                                A = idx / .intNumberOfTeeth * Math.PI * 2
                                A += objAssyPosition.sngMateCompensateAngle
                                For i = 0 To CShort(Points.Length - 1) * 2 Step 2
                                    Dim X = myDB(i) * Cos(A) + myDB(i + 1) * Sin(A)
                                    Dim Y = -(myDB(i) * Sin(A) - myDB(i + 1) * Cos(A))

                                    'We gather the start and the end of the curve
                                    If i = 0 Then
                                        FirstX = X
                                        FirstY = Y
                                    Else
                                        PointX = X
                                        PointY = Y
                                        If idx = 0 Then
                                            LastX = X
                                            LastY = Y
                                        End If
                                    End If
                                    X += x3
                                    Y += y3

                                    'mimic the original drawing position by rotating it back facing forward
                                    XR = X
                                    YR = Y
                                    RotatePoint3d(XR, YR, intZ, sngEW(Indx), sngNS(Indx), 1)
                                    Y = YR
                                    X = XR
                                    'End rotation

                                    'mimic the original drawing position by scaling it to 1:1 scale.
                                    Points(i / 2).X = X * cI(Indx) / .Inch
                                    Points(i / 2).Y = Y * cI(Indx) / .Inch

                                Next i
                                TeethTOGO = UBound(Points)
                                ' A profile with fewer than two points cannot form a segment, so
                                ' the tooth loop stops, though the closing arc and circles after
                                ' it still run.
                                If Points.Length < 2 Then Exit For
                                g.DrawCurve(myPen6, Points, Start, TeethTOGO, 0)
                                ' Corner points are kept relative to the centre, so x3 and y3 are
                                ' added back here. Each arc joins this tooth's last point to the
                                ' previous tooth's first point around the centre.
                                If idx <> 0 Then
                                    DrawArc3dByCSE(g, myPen6, "Z"c, PointX + x3, PointY + y3, lastx3 + x3, lasty3 + y3, x3, y3, 0, 0, intZ, sngEW(Indx), sngNS(Indx), 0, 5, cI(Indx) / .Inch, 1)
                                End If
                                lastx3 = FirstX
                                lasty3 = FirstY
                            Next idx
                            ' The closing arc joins tooth 0's last point to the last tooth's first
                            ' point, completing the outline.
                            DrawArc3dByCSE(g, myPen6, "Z"c, LastX + x3, LastY + y3, lastx3 + x3, lasty3 + y3, x3, y3, 0, 0, intZ, sngEW(Indx), sngNS(Indx), 0, 5, cI(Indx) / .Inch, 1)
                            ' Reference circles are skipped while dragging and for SAE splines.
                            ' The outer circle is pitch + 2·addendum and the root circle is pitch
                            ' − 2·dedendum; pitch 1.0, addendum 0.05 and dedendum 0.06 give 1.10
                            ' and 0.88.
                            If blnMouseDownSmoothing = False And Not .Standard = SplineInherit.InternationalStandard.SAE Then
                                r = .dblPitchDiameter
                                DrawCircle3d(g, myPenPitchLine2, r, x3, y3, intZ, 0, sngEW(Indx), sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, False, 0)

                                r = .dblBaseDiameter
                                DrawCircle3d(g, myPenBase, r, x3, y3, intZ, 0, sngEW(Indx), sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, False, 0)

                                myPens.Color = Color.LightGray
                                myPensC.Color = Color.LightGray

                                r = .dblPitchDiameter + .dblAddendum * 2
                                DrawCircle3d(g, myPens, r, x3, y3, intZ, 0, sngEW(Indx), sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, False, 0)

                                r = .dblPitchDiameter - .dblDedendum * 2
                                DrawCircle3d(g, myPensC, r, x3, y3, intZ, 0, sngEW(Indx), sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, False, 0)
                            End If

                            DrawExtSplineCyclinder3d(g, colGT, objAssyPosition, myPen6, myPen6, "Z"c, sngEW(Indx), sngNS(Indx), cI(Indx))
                            DrawHub(g, colGT, objAssyPosition, 0, 0, 0, sngEW(Indx), sngNS(Indx), cI(Indx), myPen6, 0)

                            ' The external spline's pin uses its pressure angle for both angle
                            ' arguments and passes no helix, since splines here are straight.
                            If objOptions.Show_Over_Under_Pins Then
                                With CType(colGT, SplineExternal)
                                    Dim amd As Double = GetOverPinMeasurement(.dblPressureAngle, .intNumberOfTeeth, .dblPitchDiameter, .dblPinDiameter, .dblToothThickness, .dblNormalPitch, .dblPressureAngle, 0, .dblCirclePitch, False, True, 0)
                                    Dim SpLines As PointF() = Nothing
                                    DrawEllipse3dRev2(g, myPenParab, .dblPinDiameter, amd, 0, 0, 0, 0, objAssyPosition.dblSpurShaftAngle, x3, y3, -intZ, objAssyPosition.sngMateCompensateAngle, sngEW(Indx), sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, SpLines)
                                    DrawCircle3dRev2(g, myPenParab, 0.0021, amd, 0, 0, 0, 0, x3, y3, intZ, objAssyPosition.sngMateCompensateAngle, sngEW(Indx), sngNS(Indx), 6, cI(Indx) / .Inch, 0.25, SpLines)
                                End With
                            End If
                        End With
                    End If


                    ' An internal spline mated in a bore takes its depth from its parent. For a
                    ' bevel, that is midway between the apex-to-face distance and the mounting
                    ' distance (2 and 3 give 2.5), and the EW view angle is reduced by the sum of
                    ' pitch angles. For a worm set it takes the worm's centre and half-length.
                    If TypeOf colGT Is SplineInternal Then
                        With CType(colGT, SplineInternal)
                            If .myDB Is Nothing Then RecalculateALL()
                            Dim myDB = .myDB
                            Dim Points() As PointF = {}
                            Subs += 1

                            For i = 0 To .myDB.Length - 1 Step 2
                                AddPoint(Points, myDB(i), myDB(i + 1), cI(Indx))
                            Next

                            Dim ToothThicknessRotation As Double = 0
                            If objAssyPosition.intMateType = MateType.Bore Then
                                If Sp IsNot Nothing Then
                                    Dim SubSp As Object = Sp.objComponent
                                    If TypeOf SubSp Is Bevel Then
                                        Dim SubSpB As Bevel = CType(SubSp, Bevel)
                                        ToothThicknessRotation = Sp.dblSumofPitchAngles
                                        intZ = SubSpB.dblApexToFace + (SubSpB.dblMountingDistance - SubSpB.dblApexToFace) / 2
                                    ElseIf TypeOf SubSp Is WormGearSet Then
                                        dblWormLength_SI = CType(SubSp, WormGearSet).dblWormLength / 2
                                        dblWormLength_SO = -dblWormLength_SI
                                        x3 = Sp.dblX
                                        y3 = -Sp.dblY
                                        intZ = Sp.dblZ
                                    Else
                                        intZ = Sp.dblZ
                                    End If
                                End If
                            End If
                            ' SAE teeth start at angle 0, while the other standards are offset by
                            ' half a tooth pitch; 10 teeth start at 0.5/10 · 360° = 18°.
                            For idx = 0 To .intNumberOfTeeth - 1
                                If .Standard = SplineInherit.InternationalStandard.SAE Then
                                    A = idx / .intNumberOfTeeth * Math.PI * 2
                                Else
                                    A = (idx + 0.5) / .intNumberOfTeeth * Math.PI * 2
                                End If
                                A = A + objAssyPosition.sngMateCompensateAngle

                                intLastPoint = Points.Length - 1
                                For i = 0 To intLastPoint * 2 Step 2
                                    Dim X = myDB(i) * Cos(A) + myDB(i + 1) * Sin(A)
                                    Dim Y = -(myDB(i) * Sin(A) - myDB(i + 1) * Cos(A))

                                    'We gather the start and the end of the curve
                                    If idx = 0 And i = 0 Then
                                        FirstX = X
                                        FirstY = Y
                                    End If
                                    If idx = .intNumberOfTeeth - 1 And i = intLastPoint * 2 Then
                                        EndX = X
                                        EndY = Y
                                    End If
                                    If i = 0 Then
                                        LastX = X
                                        LastY = Y
                                    End If
                                    PointX = X
                                    PointY = Y

                                    ' This branch applies cI before the view rotation, including
                                    ' to the depth, and divides by Inch afterwards. The corner
                                    ' values kept above stay unscaled and relative to the centre
                                    ' for the arcs.
                                    X = (X + x3) * cI(Indx)
                                    Y = (Y + y3) * cI(Indx)
                                    XR = X
                                    YR = Y

                                    RotatePoint3d(XR, YR, intZ * cI(Indx), sngEW(Indx), sngNS(Indx), 1)
                                    Y = YR
                                    X = XR

                                    Points(i / 2).X = X / .Inch
                                    Points(i / 2).Y = Y / .Inch
                                Next i
                                TeethTOGO = UBound(Points)
                                g.DrawCurve(myPen6, Points, Start, TeethTOGO, 0)
                                ' Each arc runs from this tooth's first point to the previous
                                ' tooth's last point. The reduced EW angle keeps the arcs aligned
                                ' with a bevel parent's tilt.
                                If idx <> 0 Then
                                    DrawArc3dByCSE(g, myPen6, "Z"c, LastX, LastY, lastx3, lasty3, 0, 0, x3, y3, intZ, sngEW(Indx) - ToothThicknessRotation, sngNS(Indx), 0, 5, cI(Indx) / .Inch, 1)
                                End If
                                lastx3 = PointX
                                lasty3 = PointY
                            Next idx

                            If blnMouseDownSmoothing = False Then
                                DrawCircle3d(g, myPenPitchLine2, .dblPitchDiameter, x3, y3, intZ, 0, sngEW(Indx) - ToothThicknessRotation, sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, False, 0)

                                DrawCircle3d(g, myPenBase, .dblBaseDiameter, x3, y3, intZ, 0, sngEW(Indx) - ToothThicknessRotation, sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, False, 0)

                            End If
                            ' The closing arc joins tooth 0's first point to the last tooth's
                            ' final point.
                            DrawArc3dByCSE(g, myPen6, "Z"c, FirstX, FirstY, EndX, EndY, 0, 0, x3, y3, intZ, sngEW(Indx) - ToothThicknessRotation, sngNS(Indx), 0, 5, cI(Indx) / .Inch, 1)
                            ' A root spline gets its own cylinder. A bore-mated spline instead
                            ' gets pitch lines spanning its parent's width, and any other mate
                            ' also gets the cylinder.
                            If Sp Is Nothing Then
                                DrawIntSplineCyclinder3d(g, colGT, objAssyPosition, myPen6, myPen6, "Z"c, sngEW(Indx), sngNS(Indx), cI(Indx))
                            ElseIf objAssyPosition.intMateType = MateType.Bore Then
                                Dim Sp3 As Object = Sp.objComponent
                                If TypeOf Sp3 Is SplineExternal Or TypeOf Sp3 Is SplineInternal Then
                                    dblWormLength_SI = 0
                                    dblWormLength_SO = 0
                                Else
                                    If TypeOf Sp3 Is Bevel Then
                                        With CType(Sp3, Bevel)
                                            dblWormLength_SI = (.dblMountingDistance - .dblApexToFace) / 2
                                            dblWormLength_SO = -dblWormLength_SI
                                        End With
                                    ElseIf Not TypeOf Sp3 Is WormGearSet AndAlso Not TypeOf Sp3 Is PlanetCarrier Then
                                        ' For a plain parent the span is its hub projection plus
                                        ' half its face width on each side, converted from the
                                        ' parent's Inch to this spline's. Hub projections 0.5 and
                                        ' 0.25 with face width 1.0 give +1.0 and −0.75. A worm
                                        ' keeps the half-lengths set earlier; a carrier leaves
                                        ' both at the values they already had.
                                        dblWormLength_SI = (Sp3.dblHubProjectionSide(1) + Sp3.dblFaceWidth / 2) / Sp3.inch * .Inch
                                        dblWormLength_SO = -(Sp3.dblHubProjectionSide(2) + Sp3.dblFaceWidth / 2) / Sp3.Inch * .Inch
                                    End If
                                    If Not TypeOf Sp3 Is PlanetCarrier Then
                                        ' Drawing writes to the parent: its bore is set to this
                                        ' spline's minor diameter, converted into the parent's
                                        ' units.
                                        Sp3.dblbore(Sp3) = .dblMinorDiameter / .Inch * Sp3.inch
                                    End If
                                End If
                                If .Standard() = SplineInherit.InternationalStandard.SAE Then
                                    DrawPitchLines(g, myPen6, .dblDiameterNominalSAE, dblWormLength_SI, dblWormLength_SO, sngEW(Indx) - ToothThicknessRotation, sngNS(Indx), x3 / .Inch, y3 / .Inch, intZ, 0, HelixDirection.Right_Hand, .intNumberOfTeeth, objAssyPosition.sngMateCompensateAngle, True, False, cI(Indx) / .Inch)
                                Else
                                    DrawPitchLines(g, myPen6, .dblPitchDiameter, dblWormLength_SI, dblWormLength_SO, sngEW(Indx) - ToothThicknessRotation, sngNS(Indx), x3 / .Inch, y3 / .Inch, intZ, 0, HelixDirection.Right_Hand, .intNumberOfTeeth, objAssyPosition.sngMateCompensateAngle, True, False, cI(Indx) / .Inch)
                                End If
                            Else
                                DrawIntSplineCyclinder3d(g, colGT, objAssyPosition, myPen6, myPen6, "Z"c, sngEW(Indx), sngNS(Indx), cI(Indx))
                            End If
                            ' The internal spline's pin is turned an extra half tooth pitch (π/N)
                            ' so that it sits in a space; 20 teeth give 9°.
                            If objOptions.Show_Over_Under_Pins Then
                                With CType(colGT, SplineInternal)
                                    Dim amd As Double = GetOverPinMeasurement(.dblPressureAngle, .intNumberOfTeeth, .dblPitchDiameter, .dblPinDiameter, .dblToothThickness, .dblNormalPitch, .dblPressureAngle, 0, .dblCirclePitch, True, True, 0)
                                    Dim SpLines As PointF() = Nothing
                                    DrawEllipse3dRev2(g, myPenParab, .dblPinDiameter, amd, 0, 0, 0, 0, objAssyPosition.dblSpurShaftAngle, x3, y3, -intZ, objAssyPosition.sngMateCompensateAngle + Math.PI / .intNumberOfTeeth, sngEW(Indx), sngNS(Indx), 60, cI(Indx) / .Inch, 0.25, SpLines)
                                    DrawCircle3dRev2(g, myPenParab, 0.002, amd, 0, 0, 0, 0, x3, y3, intZ, objAssyPosition.sngMateCompensateAngle + Math.PI / .intNumberOfTeeth, sngEW(Indx), sngNS(Indx), 6, cI(Indx) / .Inch, 0.25, SpLines)
                                End With
                            End If

                        End With
                    End If

                Catch
                    ' An exception anywhere in a position's drawing lands here, and the loop moves
                    ' on to the next position.
                    Continue For
                End Try
            Next objAssyPosition

            ' The triad is placed at the active position, divided by its component's Inch value,
            ' and uses the same view angles and scale as the parts.
            If objActivePosition IsNot Nothing And objActiveComponent IsNot Nothing Then
                DrawRoutines.DrawXYZTriad(g, objActivePosition.dblX / objActiveComponent.Inch, objActivePosition.dblY / objActiveComponent.Inch, objActivePosition.dblZ / objActiveComponent.Inch, sngEW(Indx), sngNS(Indx), 0.35, cI(Indx))
            End If

            ' Every pen created at the top of this paint is disposed once all positions are drawn;
            ' the rack pen was disposed where it was used.
            myPen6.Dispose()
            myPenPitchLine.Dispose()
            myPenProblem.Dispose()
            myPenPitchLine2.Dispose()
            myPens.Dispose()
            myPensC.Dispose()
            myPenBase.Dispose()
            myPenParab.Dispose()
            myPenParab0.Dispose()
            myPenCAs.Dispose()
            myPenImageLines.Dispose()
            ' The on-screen text is drawn after all geometry, so it appears on top of it, and only
            ' then is blnWaitForRefresh cleared.
            DisplayOnscreenTextGTX(g)
            blnWaitForRefresh = False
        End If
    End Sub

End Class
