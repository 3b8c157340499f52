Imports System.Math

Partial Public Module Formulas

    ''' <summary>Reads a numeric property by name, or dblDefault when the part has no such member.</summary>
    Private Function NumberOf(ByVal obj As Object, ByVal strName As String, ByVal dblDefault As Double) As Double
        Try
            Return CDbl(CallByName(obj, strName, CallType.Get))
        Catch
            Return dblDefault
        End Try
    End Function

    ''' <summary>
    ''' Builds the outline of one tooth space of an involute gear or spline as flat x,y pairs in the
    ''' part's units, centred on the +X axis. An external space runs from the tip circle (y below
    ''' the axis) down its involute flank, over the root fillet and root circle and up the other
    ''' flank (y above the axis); an internal space runs the other way round, from its tip circle
    ''' out to its root. The closing arc about the origin, from the last point to the first, is
    ''' clockwise for external and counterclockwise for internal spaces.
    ''' blnPrecise and blnForDXF give a finer involute; blnMinTT takes the minimum tooth thickness;
    ''' dblToothDrop thins the tooth by that amount on each flank (crowned loft sections);
    ''' sngRotation turns the outline (degrees, counterclockwise). For CAD (not blnForDisplay) the
    ''' flanks run on past the tip circle so the cut clears the blank.
    ''' </summary>
    Public Sub CreateToothArray(ByVal objGear As Object, ByRef dblDB() As Double, ByVal blnPrecise As Boolean,
                                ByVal sngRotation As Single, ByVal dblToothDrop As Double, ByVal blnMinTT As Boolean,
                                ByVal blnForDXF As Boolean, ByVal blnForDisplay As Boolean)
        Dim N As Integer = CInt(objGear.intNumberOfTeeth)
        Dim phi As Double = CDbl(objGear.dblPressureAngle) * DEG2RAD
        Dim D As Double = CDbl(objGear.dblPitchDiameter)
        Dim blnInternal As Boolean = False
        If TypeOf objGear Is Spur Then blnInternal = (CType(objGear, Spur).External_Internal_Rack = Spur.ExternalInternalRack.Internal)
        If TypeOf objGear Is Spur AndAlso CType(objGear, Spur).External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
            dblDB = RackSpace(CType(objGear, Spur), blnMinTT)
            Return
        End If
        Dim s As Double
        If blnMinTT Then
            s = NumberOf(objGear, "dblToothThicknessMinimum", NumberOf(objGear, "dblMinActualToothThickness", NumberOf(objGear, "dblToothThickness", PI * D / N / 2)))
        Else
            s = NumberOf(objGear, "dblToothThickness", PI * D / N / 2)
        End If
        Dim dOuter As Double = NumberOf(objGear, "dblMajorDiameter", D + 2 * D / N)
        Dim dInner As Double = NumberOf(objGear, "dblMinorDiameter", D - 2.5 * D / N)
        Dim rf As Double = NumberOf(objGear, "dblFilletRadius", 0)
        ' The Involute Precision option scales the involute's points: High as given, Low a third, each step a third more.
        Dim intPoints As Integer = IIf(blnPrecise Or blnForDXF, 40, 15) * (objOptions.Involute_Precision + 1) \ 3
        dblDB = InvoluteSpace(N, phi, D, s, Max(dOuter, dInner) / 2, Min(dOuter, dInner) / 2, rf, blnInternal, dblToothDrop, intPoints, Not blnForDisplay)
        If sngRotation <> 0 Then
            For i As Integer = 0 To dblDB.Length - 2 Step 2
                DrawRoutines.RotatePointDBL(dblDB(i), dblDB(i + 1), 0, 0, -sngRotation)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The rack's tooth space as the graphics window draws it, in the rack's units with the pitch
    ''' line on X = 0, the tips at X = -addendum and the space centred on Y = 0; the flanks are
    ''' straight at the pressure angle. (0,1) the flank at the tip, (2,3) at the pitch line, (4,5)
    ''' the centre of the root fillet, (6,7) where the flank meets the fillet, (8,9) where the
    ''' fillet meets the root; the other flank is the mirror in Y.
    ''' </summary>
    Private Function RackSpace(ByVal objRack As Spur, ByVal blnMinTT As Boolean) As Double()
        With objRack
            Dim phi As Double = .dblPressureAngle * DEG2RAD
            Dim e2 As Double = (.dblCirclePitch - If(blnMinTT, .dblToothThicknessMinimum, .dblToothThickness)) / 2
            Dim a As Double = .dblAddendum, b As Double = .dblDedendum
            Dim rf As Double = Max(0, Min(.dblFilletRadius, (e2 * Cos(phi) - b * Sin(phi)) / (1 - Sin(phi))))
            Dim xc As Double = b - rf, yc As Double = (rf + xc * Sin(phi)) / Cos(phi) - e2
            Return {-a, -e2 - a * Tan(phi), 0, -e2, xc, yc, xc + rf * Sin(phi), yc - rf * Cos(phi), b, yc}
        End With
    End Function

    ''' <summary>
    ''' The SAE spline space: the same involute construction with a flat root and no fillet,
    ''' finely divided.
    ''' </summary>
    Public Sub CreateToothArraySAE(ByVal objSpline As Object, ByRef dblDB() As Double)
        Dim N As Integer = CInt(objSpline.intNumberOfTeeth)
        Dim phi As Double = CDbl(objSpline.dblPressureAngle) * DEG2RAD
        Dim D As Double = CDbl(objSpline.dblPitchDiameter)
        Dim s As Double = NumberOf(objSpline, "dblToothThickness", PI * D / N / 2)
        Dim dOuter As Double = NumberOf(objSpline, "dblMajorDiameter", D + 2 * D / N)
        Dim dInner As Double = NumberOf(objSpline, "dblMinorDiameter", D - 2 * D / N)
        dblDB = InvoluteSpace(N, phi, D, s, Max(dOuter, dInner) / 2, Min(dOuter, dInner) / 2, 0, False, 0, 40, False)
    End Sub

    ''' <summary>
    ''' Half-angle of the tooth space at radius r. External: pi/N - (s/D + inv phi - inv phi_r);
    ''' internal (s the internal tooth): e/D + inv phi - inv phi_r with e = pi D / N - s.
    ''' </summary>
    Public Function SpaceHalfAngle(ByVal N As Integer, ByVal phi As Double, ByVal D As Double, ByVal s As Double,
                                   ByVal r As Double, ByVal blnInternal As Boolean) As Double
        Dim rb As Double = D / 2 * Cos(phi)
        Dim phiR As Double = ArcCos(rb / Max(r, rb))
        Dim a As Double
        If blnInternal Then
            a = (PI * D / N - s) / D + INV(phi) - INV(phiR)
        Else
            a = PI / N - (s / D + INV(phi) - INV(phiR))
        End If
        Return Max(0, Min(PI / N, a))
    End Function

    Private Function InvoluteSpace(ByVal N As Integer, ByVal phi As Double, ByVal D As Double, ByVal s As Double,
                                   ByVal rOuter As Double, ByVal rInner As Double, ByVal rFillet As Double,
                                   ByVal blnInternal As Boolean, ByVal dblDrop As Double, ByVal intPoints As Integer,
                                   ByVal blnExtend As Boolean) As Double()
        Dim rb As Double = D / 2 * Cos(phi)
        If blnInternal Then s += 2 * dblDrop Else s -= 2 * dblDrop
        ' Half outline with positive angles, from the tip circle to the space centre at the root.
        Dim h As New List(Of Double())
        Dim rTip As Double = IIf(blnInternal, rInner, rOuter)
        Dim rRoot As Double = IIf(blnInternal, rOuter, rInner)
        Dim dblExt As Double = IIf(blnExtend, 0.05 * Abs(rOuter - rInner), 0)
        If blnInternal Then rTip -= dblExt Else rTip += dblExt
        ' Involute part between the tip and the base circle (or the root, whichever is farther out).
        Dim rInvEnd As Double = IIf(blnInternal, Max(rRoot, rb), Max(rRoot, rb))
        Dim rInvStart As Double = IIf(blnInternal, Max(rTip, rb), rTip)
        For i As Integer = 0 To intPoints
            ' Points closer together near the base circle, where the involute curves most.
            Dim t As Double = i / intPoints
            Dim r As Double = rInvStart + (rInvEnd - rInvStart) * (1 - (1 - t) * (1 - t))
            If blnInternal Then r = rInvStart + (rInvEnd - rInvStart) * t * t
            h.Add({r, SpaceHalfAngle(N, phi, D, s, r, blnInternal)})
        Next
        If blnInternal Then
            ' Below the base circle an internal flank is radial out to the root.
            If rInvEnd < rRoot Then h.Add({rRoot, h(h.Count - 1)(1)})
            If rTip < rb Then h.Insert(0, {rTip, h(0)(1)})
        ElseIf rRoot < rb Then
            ' Radial flank from the base circle to the root, with a fillet of radius rFillet.
            Dim ab As Double = h(h.Count - 1)(1)
            Dim rfMax As Double = Max(0, Min(rFillet, Min(rb - rRoot, rRoot * Sin(ab) / (1 + Sin(ab)) * 0.999)))
            If rfMax > 0 Then
                Dim rc As Double = rRoot + rfMax
                Dim ac As Double = ab - Asin(rfMax / rc)
                Dim xc As Double = rc * Cos(ac), yc As Double = rc * Sin(ac)
                ' From the tangent point on the radial line (direction ab) round to the root circle.
                Dim a0 As Double = ab + PI / 2, a1 As Double = ac + PI
                For k As Integer = 0 To 8
                    Dim a As Double = a0 + (a1 - a0) * k / 8
                    Dim x As Double = xc + rfMax * Cos(a), y As Double = yc + rfMax * Sin(a)
                    h.Add({Sqrt(x * x + y * y), Atan2(y, x)})
                Next
            Else
                h.Add({rRoot, ab})
            End If
        End If
        ' Root arc to the axis.
        Dim aLast As Double = h(h.Count - 1)(1)
        Dim intRoot As Integer = Max(2, CInt(intPoints / 4))
        For k As Integer = 1 To intRoot
            h.Add({rRoot, aLast * (1 - k / intRoot)})
        Next
        ' Full outline: external from the lower tip to the upper tip, internal the other way.
        Dim pts As New List(Of Double)
        If blnInternal Then
            For k As Integer = 0 To h.Count - 1
                pts.Add(h(k)(0) * Cos(h(k)(1))) : pts.Add(h(k)(0) * Sin(h(k)(1)))
            Next
            For k As Integer = h.Count - 2 To 0 Step -1
                pts.Add(h(k)(0) * Cos(h(k)(1))) : pts.Add(-h(k)(0) * Sin(h(k)(1)))
            Next
        Else
            For k As Integer = 0 To h.Count - 1
                pts.Add(h(k)(0) * Cos(h(k)(1))) : pts.Add(-h(k)(0) * Sin(h(k)(1)))
            Next
            For k As Integer = h.Count - 2 To 0 Step -1
                pts.Add(h(k)(0) * Cos(h(k)(1))) : pts.Add(h(k)(0) * Sin(h(k)(1)))
            Next
        End If
        Return pts.ToArray()
    End Function

End Module
