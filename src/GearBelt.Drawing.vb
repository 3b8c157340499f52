' Builds and draws the tooth outline of a toothed belt pulley. DrawGearBelt draws the revolved
' base, then draws every tooth either with explicit arcs and lines (DrawToothANSI) or by rotating
' one sampled tooth profile around the pulley (DrawToothBySpline), and finally draws the hub. The
' sampled profile comes from the default property myDB, which picks a generator by belt pitch and
' caches the flat array of coordinate pairs in m_dblDB until Recalculate is set again. GetRtXY
' supplies the tip-arc centre that both the ANSI drawing and the DIN 7721 profile build on, and
' the ISO tables are in millimetres, converted when Inch is 1.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Drawing
Imports System.ComponentModel

Partial Public Class GearBelt
    Inherits HubBore

#Region "Assorted Functions"
#Region "Draw Belt Pulley"
    ''' <summary>
    ''' Finds the centre of the tip arc of radius dblRt. The centre must lie on a line parallel to
    ''' the flank at distance dblRt, and also on the circle of radius BlankOD/2 - dblRt, so the arc
    ''' touches both the flank and the outer diameter.
    ''' </summary>
    Public Shared Sub GetRtXY(ByVal GB As GearBelt, ByRef RtCntX As Double, ByRef RtCntY As Double)
        ' dblBase is the Y intercept of that offset flank line. It starts at the groove floor
        ' (BlankOD/2 - dblThk), moves along the flank from the half groove width BW/2, and then
        ' steps back by the Rt offset. Angles are half of dblPA, so dblPA is the full included
        ' angle.
        Dim dblBase As Double = GB.dblBlankOD / 2 - GB.dblThk - GB.dblBW / 2 / Tan(GB.dblPA / 2 * DEG2RAD) - Sin(GB.dblPA / 2 * DEG2RAD) * GB.dblRt
        Dim dblCosPA As Double = Cos(GB.dblPA / 2 * DEG2RAD)
        Dim dblRtCos As Double = Cos(GB.dblPA / 2 * DEG2RAD) * GB.dblRt
        Dim dblSinPA As Double = Sin(GB.dblPA / 2 * DEG2RAD)
        Dim dblRadiusSq As Double = (GB.dblBlankOD / 2 - GB.dblRt) ^ 2
        Dim dblRoot As Double

        ' A negative discriminant makes Math.Sqrt return NaN rather than raise an error, and the
        ' NaN then carries into both outputs.
        On Error Resume Next
        ' Substitutes the line point (t·sin + Rt·cos, base + t·cos) into x² + y² = (OD/2 - Rt)²
        ' and keeps the larger quadratic root. The leading coefficient cos² + sin² is always 1.
        dblRoot = (-(2 * dblBase * dblCosPA + 2 * dblRtCos * dblSinPA) + Sqrt((2 * dblBase * dblCosPA + 2 * dblRtCos * dblSinPA) ^ 2 - 4 * (dblCosPA ^ 2 + dblSinPA ^ 2) * (dblBase ^ 2 + dblRtCos ^ 2 - dblRadiusSq))) / (2 * (dblCosPA ^ 2 + dblSinPA ^ 2))
        On Error GoTo 0

        ' Evaluates the offset line at parameter dblRoot to give the centre. X is measured from
        ' the tooth centre line and Y from the pulley axis.
        RtCntX = dblRoot * Sin(GB.dblPA / 2 * DEG2RAD) + dblRtCos
        RtCntY = dblBase + Cos(GB.dblPA / 2 * DEG2RAD) * dblRoot
    End Sub

    ''' <summary>
    ''' Draws the base first, then the teeth, then the hub, all with the same pen, position and
    ''' scale. Rotation and Scale are passed through unchanged to the tooth routine that is chosen.
    ''' </summary>
    Public Shared Sub DrawGearBelt(ByVal GB As GearBelt, ByVal myAP As AssyPosition, ByVal G As Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        'Draws a belt pulley on the passed graphics
        '-------------------------------------------------------------

        DrawBaseRevolve(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)

        With GB

            ' For the six imperial pitches, tooth counts below a per-pitch limit use the
            ' arc-and-line construction. For example, an XL pulley with 11 teeth is drawn by
            ' DrawToothANSI, while one with 12 teeth goes to the spline path.
            Select Case GB.Belt_Pitch
                Case BeltPitch.XL_Pitch_0_200in
                    If .intNumberOfTeeth < 12 Then
                        DrawToothANSI(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
                    Else
                        DrawToothBySpline(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
                    End If

                Case BeltPitch.MXL_Pitch_0_080in
                    If .intNumberOfTeeth < 10 Then
                        DrawToothANSI(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
                    Else
                        DrawToothBySpline(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
                    End If

                Case BeltPitch.XXL_Pitch_0_0816in
                    If .intNumberOfTeeth < 17 Then
                        DrawToothANSI(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
                    Else
                        DrawToothBySpline(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
                    End If

                Case BeltPitch.L_Pitch_0_375in
                    If .intNumberOfTeeth < 19 Then
                        DrawToothANSI(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
                    Else
                        DrawToothBySpline(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
                    End If

                Case BeltPitch.H_Pitch_0_500in
                    If .intNumberOfTeeth < 28 Then
                        DrawToothANSI(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
                    Else
                        DrawToothBySpline(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
                    End If

                Case BeltPitch.XH_Pitch_0_875in
                    If .intNumberOfTeeth < 18 Then
                        DrawToothANSI(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
                    Else
                        DrawToothBySpline(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
                    End If

                ' Every metric and DIN pitch always takes the spline path, so its profile must
                ' come from myDB.
                Case Else

                    DrawToothBySpline(GB, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)

            End Select

        End With

        DrawRoutines.DrawHub(G, GB, myAP, 0, 0, 0, sngEW, sngNS, Scale, myPen, 0)

    End Sub

    ''' <summary>
    ''' Returns one tooth profile as alternating coordinate values. It is recomputed only while
    ''' Recalculate is True; otherwise the cached m_dblDB is returned as it stands.
    ''' </summary>
    <Browsable(False)>
    Default Public ReadOnly Property myDB(ByVal blnMinSpurTT As Boolean, ByVal blnForDisplay As Boolean) As Double()
        Get
            If Recalculate = False Then
                Return m_dblDB
            End If

            Select Case Belt_Pitch
                ' Imperial pitches describe the belt groove as a Free_Form spur tooth. Addendum
                ' and dedendum come from the major, pitch and minor diameters, and
                ' CreateToothArray then generates the points from the spur.
                Case BeltPitch.XL_Pitch_0_200in, BeltPitch.MXL_Pitch_0_080in, BeltPitch.XXL_Pitch_0_0816in, BeltPitch.L_Pitch_0_375in, BeltPitch.H_Pitch_0_500in, BeltPitch.XH_Pitch_0_875in
                    With mySpur
                        .Gear_Standard = Spur.Standards.Free_Form
                        .intNumberOfTeeth = intNumberOfTeeth
                        .dblCirclePitch = Me.dblPitch
                        ' The spur takes a single-flank pressure angle, so the belt's full
                        ' included angle dblPA is halved here.
                        .dblPressureAngle = Me.dblPA / 2
                        .dblDedendum = (Me.dblPitchDiameter - Me.dblMinorDiameter) / 2
                        .dblAddendum = (Me.dblMajorDiameter - Me.dblPitchDiameter) / 2
                        .dblToothThickness = Me.dblToothThicknessAtPitchDia
                        .dblToothTipRadius = Me.dblTipRadius
                        .dblFilletRadius = Me.dblRootRadius
                        .Recalculate = True
                    End With

                    Formulas.CreateToothArray(mySpur, m_dblDB, True, 0, 0, False, False, False)

                Case BeltPitch.HTD_3mm, BeltPitch.HTD_5mm, BeltPitch.HTD_8mm, BeltPitch.HTD_14mm
                    Get_ISO_13050_System_H_ToothPoints(Me, m_dblDB)

                Case BeltPitch.Gates_PolyChain_GT_8mm, BeltPitch.Gates_PolyChain_GT_14mm
                    Get_ISO_13050_System_G_ToothPoints(Me, m_dblDB)

                Case BeltPitch.Gates_PowerGrip_GT_2mm, BeltPitch.Gates_PowerGrip_GT_3mm, BeltPitch.Gates_PowerGrip_GT_5mm,
                    BeltPitch.Gates_PowerGrip_GT_8mm, BeltPitch.Gates_PowerGrip_GT_14mm, BeltPitch.Gates_PowerGrip_GT_20mm
                    Get_ISO_13050_System_R_ToothPoints(Me, m_dblDB)

                Case BeltPitch.HTS_8mm, BeltPitch.HTS_14mm
                    Get_ISO_13050_System_S_ToothPoints(Me, m_dblDB)

                Case BeltPitch.T_2_5_Form_SE_DIN_7721, BeltPitch.T_5_Form_SE_DIN_7721, BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_20_Form_SE_DIN_7721,
                       BeltPitch.T_2_5_Form_N_DIN_7721, BeltPitch.T_5_Form_N_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                    Get_DIN_7721_ToothPoints(Me, m_dblDB)


                Case Else
                    ' Unlisted pitches return Nothing and leave Recalculate True, so each later
                    ' read tries again.
                    Return Nothing

            End Select

            ' Cleared only after a generator has filled m_dblDB, so the next read returns the
            ' cache.
            Recalculate = False

            Return m_dblDB

        End Get
    End Property

    ''' <summary>
    ''' Draws every tooth by rotating the single profile from myDB, drawing it as a curve, and
    ''' joining neighbouring teeth with arcs about the pulley axis. CI is used as the drawing scale.
    ''' </summary>
    Public Shared Sub DrawToothBySpline(GB As GearBelt, ByVal myAP As AssyPosition, ByVal G As Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal CI As Single)

        ' Y is negated so the assembly position matches the drawing's downward screen Y; X and Z
        ' are used as given.
        Dim NS As Double = -myAP.dblY
        Dim EW As Single = myAP.dblX
        Dim UpDn As Single = myAP.dblZ

        Dim myTeeth() As Double = GB.myDB(False, True)
        Dim dx1 As Double
        Dim dy1 As Double
        Dim gx1 As Single
        Dim gy1 As Single
        Dim i As Short
        Dim i1 As Short
        Dim dblAngle As Double
        Dim ssx1 As Double
        Dim ssy1 As Double
        Dim ssx2 As Double
        Dim ssy2 As Double
        Dim lsx1 As Double
        Dim lsy1 As Double
        Dim lsx2 As Double
        Dim lsy2 As Double
        Dim myPnts() As System.Drawing.PointF = {}

        ' This loop only sizes myPnts to one PointF per coordinate pair. The values are
        ' overwritten for each tooth below.
        For i = 0 To myTeeth.Length - 1 Step 2
            DrawRoutines.AddPoint(myPnts, myTeeth(i), myTeeth(i + 1), CI)
        Next

        Dim sngMateAngle As Single = myAP.sngMateCompensateAngle

        For i1 = 0 To GB.intNumberOfTeeth - 1
            ' Tooth i1 sits at i1/N of a full turn, plus the mate compensation angle. For example,
            ' tooth 5 of 20 is at π/2 radians before compensation.
            dblAngle = i1 / GB.intNumberOfTeeth * PI * 2
            dblAngle += sngMateAngle

            ' The bound (points - 1) * 2 is the index of the last pair's X, so every pair in
            ' myTeeth is visited.
            For i = 0 To (myPnts.Length - 1) * 2 Step 2
                ' Rotates the profile point by dblAngle about the pulley axis, giving (x cos + y
                ' sin, y cos - x sin).
                dx1 = myTeeth(i) * Cos(dblAngle) + myTeeth(i + 1) * Sin(dblAngle)
                dy1 = -(myTeeth(i) * Sin(dblAngle) - myTeeth(i + 1) * Cos(dblAngle))

                ' Keeps the first point of the current tooth (ss*1) and its last point (ls*1).
                ' These are the end points that the joining arcs need.
                If i = 0 Then
                    ssx1 = dx1
                    ssy1 = dy1
                Else
                    lsx1 = dx1
                    lsy1 = dy1

                    ' For tooth 0 only, the last point is kept in ssx2/ssy2 so the final arc can
                    ' close the ring back onto it.
                    If i1 = 0 Then
                        ssx2 = dx1
                        ssy2 = dy1
                    End If
                End If

                ' Offsets by the assembly position, scales by CI and applies the 3D view rotation
                ' before the point is stored for the curve.
                gx1 = (dx1 + EW) * CI : gy1 = (dy1 + NS) * CI
                DrawRoutines.RotatePoint3d(gx1, gy1, UpDn * CI, sngEW, sngNS, 1)
                dy1 = gy1 : dx1 = gx1

                ' Divides by GB.Inch to put the points in drawing units. i is always even here, so
                ' i / 2 is an exact pair index.
                myPnts(CInt(i / 2)).X = CSng(dx1 / GB.Inch) : myPnts(CInt(i / 2)).Y = CSng(dy1 / GB.Inch)

            Next

            DrawRoutines.DrawCurveCI(G, myPen, myPnts, 0.2)

            ' From the second tooth on, draws an arc about the pulley centre from this tooth's
            ' last point to the previous tooth's first point, which was saved in lsx2.
            If i1 <> 0 Then
                DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, (lsx1 + EW) / GB.Inch, (lsy1 + NS) / GB.Inch, (lsx2 + EW) / GB.Inch, (lsy2 + NS) / GB.Inch, EW / GB.Inch, NS / GB.Inch, 0, 0, UpDn / GB.Inch, sngEW, sngNS, 0, 15, CI, 1)
            End If

            ' Saves this tooth's first point for the joining arc of the next tooth.
            lsx2 = ssx1 : lsy2 = ssy1
        Next
        ' Closes the outline from the last tooth's first point to tooth 0's last point, drawn in
        ' the opposite arc direction.
        DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, (ssx1 + EW) / GB.Inch, (ssy1 + NS) / GB.Inch, (ssx2 + EW) / GB.Inch, (ssy2 + NS) / GB.Inch, EW / GB.Inch, NS / GB.Inch, 0, 0, UpDn / GB.Inch, sngEW, sngNS, 0, 15, CI, -1)

    End Sub

    ''' <summary>
    ''' Builds a DIN 7721 tooth profile for the spline drawing. It samples, in order, the tip arc,
    ''' the straight flank, the root fillet and the groove floor for the half on negative X, then
    ''' mirrors that half. Values are used in the pulley's own units, with no millimetre conversion.
    ''' </summary>
    Public Shared Sub Get_DIN_7721_ToothPoints(ByVal GB As GearBelt, ByRef myArray() As Double)
        Dim dblRtX As Double
        Dim dblRtY As Double
        Dim pts(0 To 6, 0 To 1) As Double
        Dim PI2 As Double = PI * 2
        Dim LA As Double

        GetRtXY(GB, dblRtX, dblRtY)
        ' LA is the angle of the tip-arc centre from the Y axis, so pts(1) lies on the outer
        ' circle, radially beyond the centre.
        LA = Atan(dblRtX / dblRtY) 'Line Angle is from Rt*Sin 0 Line Angle* Rt*Cos 0

        ' The key points are: pts(0) is the tip-arc centre, pts(1) is where the tip arc meets the
        ' outer diameter, and pts(2) is where it meets the flank, all mirrored to negative X.
        pts(0, 0) = -dblRtX : pts(0, 1) = dblRtY
        pts(1, 0) = -(dblRtX + GB.dblRt * Sin(LA)) : pts(1, 1) = dblRtY + GB.dblRt * Cos(LA)
        pts(2, 0) = -(dblRtX - GB.dblRt * Cos(GB.dblPA / 2 * DEG2RAD)) : pts(2, 1) = dblRtY + Sin(GB.dblPA / 2 * DEG2RAD) * GB.dblRt
        ' C is the tangent length of a fillet of radius dblRb between the flank and the floor
        ' line. It sets the fillet centre pts(3), the flank tangent pts(4) and the floor tangent
        ' pts(5).
        Dim C As Double = Tan(((90 - GB.dblPA / 2) / 2) * DEG2RAD) * GB.dblRb
        pts(3, 0) = -(GB.dblBW / 2 - C) : pts(3, 1) = GB.dblBlankOD / 2 - GB.dblThk + GB.dblRb
        pts(4, 0) = -(GB.dblBW / 2 + Sin(GB.dblPA / 2 * DEG2RAD) * C) : pts(4, 1) = GB.dblBlankOD / 2 - GB.dblThk + Cos(GB.dblPA / 2 * DEG2RAD) * C
        pts(5, 0) = -(GB.dblBW / 2 - C) : pts(5, 1) = GB.dblBlankOD / 2 - GB.dblThk

        ' pts(6) is pts(1) mirrored and rotated back one tooth pitch, which is 360/N degrees.
        pts(6, 0) = -pts(1, 0) : pts(6, 1) = pts(1, 1)

        DrawRoutines.RotatePointDBL(pts(6, 0), pts(6, 1), 0, 0, -(PI2 / GB.intNumberOfTeeth) / DEG2RAD)
        ' Starts with one pair so that the first arc point fills it without growing the array.
        ReDim myArray(0 To 1)

        Dim i As Short
        Dim j As Short
        Dim dx1 As Double
        Dim dy1 As Double
        Dim dblAngle As Double

        'Upper Arc
        Dim LineAngle1 As Double = Formulas.GetLineAngle(pts(0, 0), pts(0, 1), pts(1, 0), pts(1, 1))
        Dim LineAngle2 As Double = Formulas.GetLineAngle(pts(0, 0), pts(0, 1), pts(2, 0), pts(2, 1))
        ' Takes 13 evenly spaced angles from pts(1) to pts(2) about pts(0). The 1e-6 slack keeps
        ' the end angle from being lost to rounding.
        For dblAngle = LineAngle1 To LineAngle2 + 0.000001 Step (LineAngle2 - LineAngle1) / 12
            If j > 0 Then
                ReDim Preserve myArray(0 To myArray.Length + 1)
            End If
            dx1 = Cos(dblAngle * DEG2RAD) * GB.dblRt + pts(0, 0)
            dy1 = Sin(dblAngle * DEG2RAD) * GB.dblRt + pts(0, 1)
            myArray(myArray.Length - 2) = dx1 : myArray(myArray.Length - 1) = dy1
            j += 2
        Next

        'Left/Right side
        j = 0
        ' Interpolates the flank from pts(2) to pts(4) in 10 steps. Step 0 is skipped because the
        ' arc already ended at pts(2).
        For dx1 = pts(2, 0) To pts(4, 0) Step -(pts(2, 0) - pts(4, 0)) / 10
            If j > 0 Then
                ReDim Preserve myArray(0 To myArray.Length + 1)
                myArray(myArray.Length - 2) = dx1 : myArray(myArray.Length - 1) = pts(2, 1) + (pts(2, 1) - pts(4, 1)) / 10 * -j
            End If
            j += 1
        Next

        'Bottom arc
        Dim DA As Double = Formulas.GetLineAngle(pts(3, 0), pts(3, 1), pts(4, 0), pts(4, 1))
        Dim SA As Double = Formulas.GetLineAngle(pts(3, 0), pts(3, 1), pts(5, 0), pts(5, 1))
        ' Adds 13 points on the fillet around pts(3), from the flank tangent to the floor tangent.
        For dblAngle = DA To SA + 0.000001 Step -(DA - SA) / 12
            ReDim Preserve myArray(0 To myArray.Length + 1)
            dx1 = Cos(dblAngle * DEG2RAD) * GB.dblRb + pts(3, 0)
            dy1 = Sin(dblAngle * DEG2RAD) * GB.dblRb + pts(3, 1)
            myArray(myArray.Length - 2) = dx1 : myArray(myArray.Length - 1) = dy1
            j += 2
        Next

        'Points
        j = 0
        ' Walks along the floor from pts(5) to X = 0 in five steps, skipping the first, which
        ' duplicates the fillet end.
        For dx1 = pts(5, 0) To 0.00001 Step -(pts(5, 0) - 0) / 5
            If j > 0 Then
                ReDim Preserve myArray(0 To myArray.Length + 1)
                myArray(myArray.Length - 2) = dx1 : myArray(myArray.Length - 1) = pts(5, 1)
            End If
            j += 1
        Next
        ' Output pairs are written as (Y, X), that is radial then tangential, which is the order
        ' the other generators produce. For n sampled points the result holds 2n - 1 pairs.
        Dim tempArray(0 To myArray.Length * 2 - 3) As Double
        For i = 0 To myArray.Length - 1 Step 2
            tempArray(i + 1) = myArray(i) : tempArray(i) = myArray(i + 1)
        Next
        Dim j1 As Short = myArray.Length
        ' Appends the points in reverse without the last one, which is at X = 0 on the centre
        ' line, and negates X. For example, three points p0, p1, p2 become p0, p1, p2, p1', p0'.
        For i = myArray.Length - 3 To 0 Step -2
            tempArray(j1 + 1) = -myArray(i - 1) : tempArray(j1) = myArray(i) : j1 += 2
        Next

        myArray = tempArray
    End Sub

    ''' <summary>
    ''' Draws every tooth directly as arcs and straight lines built from the same key points as the
    ''' DIN profile. The groove depth here comes from dblThk_StraightSidesCutsNotUsed rather than
    ''' dblThk.
    ''' </summary>
    Public Shared Sub DrawToothANSI(GB As GearBelt, ByVal myAP As AssyPosition, ByVal G As Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, Scale As Single)

        Dim RP As Short
        Dim myAngle As Double
        Dim newNS As Double
        Dim BlankOD As Single
        Dim dblRtX As Double
        Dim dblRtY As Double

        ' Despite its name, BlankOD holds GB.Inch, so every call below scales by Scale / Inch.
        BlankOD = GB.Inch

        Dim pts(0 To 6, 0 To 1) As Double
        Dim PI2 As Double = PI * 2
        Dim LA As Double

        newNS = -myAP.dblY
        GetRtXY(GB, dblRtX, dblRtY)

        LA = Atan(dblRtX / dblRtY) 'Line Angle is from Rt*Sin 0 Line Angle* Rt*Cos 0

        pts(0, 0) = -dblRtX : pts(0, 1) = dblRtY
        pts(1, 0) = -(dblRtX + GB.dblRt * Sin(LA)) : pts(1, 1) = dblRtY + GB.dblRt * Cos(LA)
        pts(2, 0) = -(dblRtX - GB.dblRt * Cos(GB.dblPA / 2 * DEG2RAD)) : pts(2, 1) = dblRtY + Sin(GB.dblPA / 2 * DEG2RAD) * GB.dblRt
        Dim C As Double = Tan(((90 - GB.dblPA / 2) / 2) * DEG2RAD) * GB.dblRb
        pts(3, 0) = -(GB.dblBW / 2 - C) : pts(3, 1) = (GB.dblBlankOD / 2 - GB.dblThk_StraightSidesCutsNotUsed + GB.dblRb)
        pts(4, 0) = -(GB.dblBW / 2 + Sin(GB.dblPA / 2 * DEG2RAD) * C) : pts(4, 1) = GB.dblBlankOD / 2 - GB.dblThk_StraightSidesCutsNotUsed + Cos(GB.dblPA / 2 * DEG2RAD) * C
        pts(5, 0) = -(GB.dblBW / 2 - C) : pts(5, 1) = GB.dblBlankOD / 2 - GB.dblThk_StraightSidesCutsNotUsed

        pts(6, 0) = -pts(1, 0) : pts(6, 1) = pts(1, 1)

        DrawRoutines.RotatePointDBL(pts(6, 0), pts(6, 1), 0, 0, -(PI2 / GB.intNumberOfTeeth) / DEG2RAD)

        For RP = 0 To GB.intNumberOfTeeth - 1
            ' Works in degrees: the tooth's share of 360°, plus Rotation converted from radians,
            ' plus 90.
            myAngle = (PI2 / GB.intNumberOfTeeth * RP) / DEG2RAD + Rotation / DEG2RAD + 90
            ' Arc on the outer circle about the origin, from the neighbouring tooth's tip point
            ' pts(6) to this tooth's pts(1).
            DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, pts(6, 0), pts(6, 1), pts(1, 0), pts(1, 1), 0, 0, myAP.dblX, newNS, myAP.dblZ, sngEW, sngNS, myAngle, 8, Scale / BlankOD, -1)

            DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, pts(1, 0), pts(1, 1), pts(2, 0), pts(2, 1), pts(0, 0), pts(0, 1), myAP.dblX, newNS, myAP.dblZ, sngEW, sngNS, myAngle, 8, Scale / BlankOD, -1)

            ' The line routine is given the angle in radians, while the arc calls above and below
            ' take degrees.
            DrawRoutines.DrawLine3dRev1(G, myPen, pts(2, 0), pts(2, 1), 0, pts(4, 0), pts(4, 1), 0, myAP.dblX, newNS, myAP.dblZ, sngEW, sngNS, myAngle * DEG2RAD, Scale / BlankOD, 1)

            DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, pts(4, 0), pts(4, 1), pts(5, 0), pts(5, 1), pts(3, 0), pts(3, 1), myAP.dblX, newNS, myAP.dblZ, sngEW, sngNS, myAngle, 8, Scale / BlankOD, 1)

            ' Floor arc about the pulley centre from the left floor tangent to its mirror. The
            ' three calls after it repeat the fillet, flank and tip arc on the right side.
            DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, pts(5, 0), pts(5, 1), -pts(5, 0), pts(5, 1), 0, 0, myAP.dblX, newNS, myAP.dblZ, sngEW, sngNS, myAngle, 8, Scale / BlankOD, -1)

            DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, -pts(4, 0), pts(4, 1), -pts(5, 0), pts(5, 1), -pts(3, 0), pts(3, 1), myAP.dblX, newNS, myAP.dblZ, sngEW, sngNS, myAngle, 8, Scale / BlankOD, -1)

            DrawRoutines.DrawLine3dRev1(G, myPen, -pts(2, 0), pts(2, 1), 0, -pts(4, 0), pts(4, 1), 0, myAP.dblX, newNS, myAP.dblZ, sngEW, sngNS, myAngle * DEG2RAD, Scale / BlankOD, 1)

            DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, -pts(1, 0), pts(1, 1), -pts(2, 0), pts(2, 1), -pts(0, 0), pts(0, 1), myAP.dblX, newNS, myAP.dblZ, sngEW, sngNS, myAngle, 8, Scale / BlankOD, 1)

        Next

    End Sub

#End Region
#Region "ISO Belt Pulley Tooth System S"
    ''' <summary>
    ''' Builds an ISO 13050 System S tooth profile in millimetres from fixed pitch values. It traces
    ''' four arcs (radii ra, rf0, rz and rf), each starting where the last one ended, then mirrors
    ''' the result about the X axis.
    ''' </summary>
    Public Sub Get_ISO_13050_System_S_ToothPoints(ByVal GB As GearBelt, ByRef myArray() As Double)
        Dim hs As Double 'half Pitch
        Dim amax As Double 'angle per Pitch
        Dim rk As Double 'radius of addendum circle
        Dim rf As Double
        Dim ra As Double 'Allowable radius
        Dim rz As Double
        Dim S1 As Double
        Dim hG As Double
        Dim rp As Double 'Pitch Radius
        Dim rf0 As Double
        Dim RpSinAmax As Double
        Dim RpCosAmax As Double
        Dim K As Double
        Dim dx3 As Double
        Dim dyB As Double
        Dim dxA As Double
        Dim dyC As Double
        Dim amax1 As Double
        Dim B As Double
        Dim dx5 As Double
        Dim E As Double
        Dim dx6 As Double
        Dim dx7 As Double
        Dim dx8 As Double
        Dim dx9 As Double
        Dim x As Double
        Dim dx10 As Double
        Dim dx11 As Double
        Dim dx12 As Double
        Dim dx13 As Double
        Dim dx14 As Double
        Dim dx15 As Double
        Dim dx16 As Double
        Dim dx17 As Double
        Dim dx18 As Double
        Dim mya() As Double
        Dim KC As Double

        With GB
            Select Case .Belt_Pitch
                Case BeltPitch.HTS_8mm
                    ' Parameters are set only at or above 22 teeth (8 mm) or 28 teeth (14 mm).
                    ' Below that, they all stay 0.
                    If .intNumberOfTeeth >= 22 Then
                        hs = 5.2 'DIN Value
                        rk = 2.83 'DIN Value
                        ra = 4.04 'DIN Value
                        rf0 = 0.4 : rf = 0.75 : rz = 5.3 : S1 = 0.686
                    End If

                Case BeltPitch.HTS_14mm
                    If .intNumberOfTeeth >= 28 Then
                        hs = 9.1 'DIN Value
                        rk = 4.95 'DIN Value
                        ra = 7.07 'DIN Value
                        rf0 = 0.7 : rf = 1.31 : rz = 9.28 : S1 = 1.397
                    End If
            End Select

            ' The tables are in millimetres, so the pitch radius is converted when the pulley is
            ' in inches.
            rp = .dblPitchDiameter / 2 : If .Inch = 1 Then rp *= 25.4
            hG = rp - S1 'hG Simple Defination hG is radiue of Addendam diameter (3.38.4)
            ' amax is the angle that half of hs spans on the pitch circle, which reduces to hs /
            ' (2·rp). For HTS_8mm with rp = 40, that gives 5.2 / 80 = 0.065 rad.
            amax = hs / 2 / (rp * 2 * PI) * (2 * PI)
            RpCosAmax = Cos(amax) * rp
            RpSinAmax = Sin(amax) * rp
            ' K is the X position of the centre of the ra arc on the tooth axis.
            K = hG - rk - ra
            dx3 = Sqrt(RpSinAmax ^ 2 + (RpCosAmax - K) ^ 2)
            dyB = Formulas.ObliqueTriangleSolveA((rz - rf0), ra + rf0, dx3)
            dxA = Formulas.ObliqueTriangleSolveA(ra + rf0, rz - rf0, dx3)
            dxA += dyB
            dyC = Atan(RpSinAmax / (RpCosAmax - K))
            amax1 = dyB - dyC
            ReDim mya(0 To 1)
            ' First arc: 9 points of radius ra about (K, 0), from the axis (B = 0, Y = 0) up to
            ' amax1/2.
            For B = 0 To amax1 / 2 + 0.000001 Step amax1 / 2 / 8
                If B > 0 Then ReDim Preserve mya(0 To mya.Length + 1)
                mya(mya.Length - 2) = Cos(B) * ra + K : mya(mya.Length - 1) = Sin(B) * ra
            Next
            dx5 = Cos(amax1) * (ra + rf0) + hG - rk - ra
            dx6 = Sin(amax1) * (ra + rf0)
            ' Second arc: radius rf0 about (dx5, dx6), swept through dxA in 10 steps starting
            ' opposite amax1.
            For E = PI - amax1 To PI + dxA - amax1 + 0.00001 Step dxA / 10
                ReDim Preserve mya(0 To mya.Length + 1)
                mya(mya.Length - 2) = Cos(E) * rf0 + dx5 : mya(mya.Length - 1) = -Sin(E) * rf0 + dx6
            Next

            dx7 = Formulas.ObliqueTriangleSolveA(rz + rf, Sqrt(RpCosAmax ^ 2 + RpSinAmax ^ 2), hG - rf)
            dx8 = Cos(dx7 - amax) * (hG - rf)
            dx9 = Sin(dx7 - amax) * (hG - rf)

            x = Formulas.GetLineAngle(RpCosAmax, -RpSinAmax, dx5, dx6) * DEG2RAD
            dx10 = Formulas.GetLineAngle(RpCosAmax, -RpSinAmax, dx8, dx9) * DEG2RAD
            dx11 = x - dx10

            ' Third arc: radius rz about the pitch-circle point (RpCosAmax, -RpSinAmax), stepped
            ' by dxA/30 across dx11.
            For dx12 = PI + dxA - amax1 + dxA / 30 To PI + dxA - amax1 + dx11 + 0.00001 Step dxA / 30
                ReDim Preserve mya(0 To mya.Length + 1)
                mya(mya.Length - 2) = Cos(dx12) * rz + RpCosAmax : mya(mya.Length - 1) = -Sin(dx12) * rz + -RpSinAmax
            Next

            dx13 = Formulas.GetLineAngle(0, 0, dx8, dx9) * DEG2RAD
            dx14 = PI - dx10 + dx13

            dx10 -= PI / 2
            ' Fourth arc: radius rf about (dx8, dx9), swept through dx14 in 30 steps after a
            ' quarter-turn offset to dx10.
            For dx15 = dx10 + dx14 / 30 To dx10 + dx14 + 0.00001 Step dx14 / 30
                ReDim Preserve mya(0 To mya.Length + 1)
                mya(mya.Length - 2) = Sin(dx15) * rf + dx8 : mya(mya.Length - 1) = -Cos(dx15) * rf + dx9
            Next
            ' Converts every coordinate back to inches when the pulley is in inches.
            If .Inch = 1 Then
                For dx16 = 0 To mya.Length - 1
                    mya(dx16) = mya(dx16) / 25.4
                Next
            End If

            ' The result is the points reversed, followed by the points forward with Y negated.
            ' The first point lies on the axis, so it appears only once.
            ReDim myArray(0 To mya.Length * 2 - 3)

            KC = 0
            For dx17 = mya.Length - 1 To 0 Step -2
                myArray(KC) = mya(dx17 - 1)
                myArray(KC + 1) = mya(dx17) : KC += 2
            Next

            ' Starts at index 2 so the axis point at B = 0 is not repeated.
            For dx18 = 2 To mya.Length - 1 Step 2
                myArray(KC) = mya(dx18)
                myArray(KC + 1) = -mya(dx18 + 1) : KC += 2
            Next

            ' Flips every Y so the whole profile takes the drawing's orientation.
            For B = 0 To myArray.Length - 1 Step 2
                myArray(B + 1) = -myArray(B + 1)
            Next

        End With
    End Sub

#End Region '  Belt Pulley Tooth System S


    ''' <summary>
    ''' Builds a PolyChain GT tooth profile. It takes seven tabulated flank points in millimetres,
    ''' then adds a tip rounding of radius HK that touches both the last flank segment and the outer
    ''' circle, and mirrors the result.
    ''' </summary>
    Public Sub Get_ISO_13050_System_G_ToothPoints(ByVal GB As GearBelt, ByRef myArray() As Double)

        Dim RA As Double
        Dim HK As Double
        Dim HF0 As Double
        Dim dx As Double
        Dim SaveY As Double
        Dim Slope As Double = 0
        Dim kc As Short

        ' The array starts as 18 zeros, so a pulley below the minimum tooth count exits with
        ' all-zero points. For 8 mm with more than 250 teeth, no case matches and RA, HK and HF0
        ' stay 0.
        ReDim myArray(0 To 17)

        Select Case GB.Belt_Pitch

            Case BeltPitch.Gates_PolyChain_GT_8mm
                Select Case GB.intNumberOfTeeth
                    Case Is < 22
                        Exit Sub
                    Case 22 To 89
                        RA = 3.43
                        HK = 0.8
                        HF0 = 1.6
                    Case 90 To 250
                        RA = 3.43
                        HK = 0.8
                        HF0 = 1.6
                End Select

            Case BeltPitch.Gates_PolyChain_GT_14mm
                Select Case GB.intNumberOfTeeth
                    Case Is < 27
                        Exit Sub
                    Case Else
                        RA = 6
                        HK = 1.4
                        HF0 = 2.8
                End Select

        End Select

        ' Rp is the outer radius plus 0.001, in millimetres when Inch is 1. The tabulated radial
        ' values are measured inward from it.
        Dim Rp As Double = GB.dblBlankOD / 2 + 0.001
        If GB.Inch = 1.0! Then Rp *= 25.4
        ' The first two pairs are (radial, tangential): the groove bottom (Rp - RA) on the axis,
        ' then a quarter of HF0 to the side.
        myArray(0) = Rp - RA
        myArray(1) = 0
        myArray(2) = Rp - RA
        myArray(3) = HF0 / 4


        Select Case GB.Belt_Pitch
            Case BeltPitch.Gates_PolyChain_GT_8mm
                myArray(5) = 0.951
                myArray(4) = Rp - 3.452

                myArray(7) = 1.181
                myArray(6) = Rp - 3.359

                myArray(9) = 1.559
                myArray(8) = Rp - 3.056

                myArray(11) = 1.978
                myArray(10) = Rp - 2.495

                myArray(13) = 2.345
                myArray(12) = Rp - 1.724

                myArray(15) = 2.617
                myArray(14) = Rp - 0.873

                myArray(17) = 2.751
                myArray(16) = Rp - 0.512

            Case BeltPitch.Gates_PolyChain_GT_14mm
                myArray(5) = 1.453
                myArray(4) = Rp - 6.024

                myArray(7) = 1.983
                myArray(6) = Rp - 5.792

                myArray(9) = 2.701
                myArray(8) = Rp - 5.171

                myArray(11) = 3.533
                myArray(10) = Rp - 3.938

                myArray(13) = 4.03
                myArray(12) = Rp - 2.799

                myArray(15) = 4.458
                myArray(14) = Rp - 1.352

                myArray(17) = 4.537
                myArray(16) = Rp - 1.031

        End Select

        'Next Two Steps are Creating The Slope Line
        Slope = Formulas.CalculateLineAngle(myArray(myArray.Length - 4), myArray(myArray.Length - 3), _
                                            myArray(myArray.Length - 2), myArray(myArray.Length - 1))

        'Next Step is to Find X Intersect
        'X = X2 - Y2 / Tan(Angle) - HK / Sin(Angle)
        Dim Xmark As Double = myArray(myArray.Length - 2) - myArray(myArray.Length - 1) / Tan(Slope * DEG2RAD) - _
                              HK / Sin(Slope * DEG2RAD)

        'Create Radius line from center of Circle to around 0
        Dim SaveX As Double

        ' Searches along the offset line for the distance SaveX at which it crosses the circle of
        ' radius Rp - HK. A centre found there puts an HK arc tangent to the outer circle Rp.
        Dim BlankCenX As Double = Rp - HK
        SaveY = 0.1
        Dim InnerSlope As Double = 0

        ' Coarse-to-fine search. When the step overshoots, it restarts two steps back and shrinks
        ' the step tenfold, moving from 0.1 to 0.01 and so on, until the step is below 1e-5.
        Do Until SaveY < 0.00001
            For SaveX = InnerSlope To 1000 Step SaveY
                If Xmark + SaveX * Cos(Slope * DEG2RAD) > _
                    Sqrt(BlankCenX ^ 2 - (SaveX * Sin(Slope * DEG2RAD)) ^ 2) Then

                    InnerSlope = SaveX - SaveY * 2
                    SaveX -= SaveY

                    SaveY /= 10
                    Exit For


                End If
            Next
        Loop

        ' Drops the last tabulated point, which the tip rounding replaces.
        ReDim Preserve myArray(0 To myArray.Length - 3)
        Dim CX As Double = Xmark + SaveX * Cos(Slope * DEG2RAD)
        Dim CY As Double = SaveX * Sin(Slope * DEG2RAD)
        ' TangentAngle is 90° plus the polar angle of the centre. At that angle the arc point lies
        ' radially outward from the centre, so it falls on the outer circle.
        Dim TangentAngle As Double = 90 + Atan(CY / CX) / DEG2RAD

        ' Arc of radius HK about (CX, CY), starting from the flank slope angle and ending at
        ' TangentAngle.
        For dx = Slope To TangentAngle + 0.00001 Step (Slope + TangentAngle) / 20
            ReDim Preserve myArray(0 To myArray.Length + 1)
            myArray(myArray.Length - 2) = CX + Sin(dx * DEG2RAD) * HK
            myArray(myArray.Length - 1) = CY - Cos(dx * DEG2RAD) * HK
        Next

        ' The conversion runs only for inch units with Inch set to 1. Dividing Y by -25.4 also
        ' flips its sign.
        If GB.Units = ciUnits.Inches Then
            If GB.Inch = 1.0! Then
                For dx = 0 To myArray.Length - 1 Step 2
                    myArray(dx) /= 25.4 : myArray(dx + 1) /= -25.4
                Next
            End If
        End If

        ' Mirrors the profile like System S: the points reversed, then forward from the second
        ' point with Y negated.
        Dim TempArray(0 To myArray.Length * 2 - 3) As Double
        For dx = myArray.Length - 1 To 0 Step -2
            TempArray(kc) = myArray(dx - 1) : TempArray(kc + 1) = myArray(dx + 0) : kc += 2
        Next

        For dx = 2 To myArray.Length - 1 Step 2
            TempArray(kc) = myArray(dx + 0) : TempArray(kc + 1) = -myArray(dx + 1) : kc += 2
        Next

        myArray = TempArray

    End Sub

#End Region

End Class
