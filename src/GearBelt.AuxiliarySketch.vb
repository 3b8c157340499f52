' Builds the 2D sketch entities for one timing-belt pulley tooth, plus a construction circle at
' the pitch diameter. The tooth getter picks a construction from Belt_Pitch. It may load a spline
' from myDB or from the ISO 13050 routine. Otherwise it computes point tables and chains arcs and
' lines in a fixed order. Dimension partners refer to entities by their place in that order. A
' blnForDXF flag swaps the two cap lines that close the profile above the tooth for one arc about
' the origin. Each getter builds a fresh Collection on every call, and nothing is cached between
' calls.
Imports System.Math
Imports GearTrax.DrawRoutines

Partial Public Class GearBelt
    Inherits HubBore

    ''' <summary>
    ''' The numbers are assigned explicitly and not in declaration order (0 none, 1 standard, 2
    ''' cast, 3 single cast), so any code that stores or compares the raw values depends on these
    ''' exact numbers.
    ''' </summary>
    Public Enum FlangeCreation
        Standard_Flange = 1
        No_Flange = 0
        Cast_Flange = 2
        Single_Cast_Flange = 3
    End Enum  'Holds options for flange creation

#Region "Define Sketch1 Members and Properties"

    ''' <summary>
    ''' The Get tests Belt_Pitch in a fixed order, and the first matching branch builds the whole
    ''' profile into a new Collection. Entities are added in profile order, and the DimensionPartner
    ''' values depend on that order. So inserting, removing or reordering an Add inside a branch
    ''' shifts what each partner refers to.
    ''' </summary>
    Public Property colToothEntitiesByLinesArcsBAD(blnForDXF As Boolean) As Collection
        Get
            ' Until a branch adds a real line, objLine is this blank LineCI, so the first arcs in
            ' the arc branches take their DimX/DimY label positions from its initial field values.
            Dim objLine As LineCI = New LineCI
            Dim objArc As ArcByCSECI = New ArcByCSECI
            ' A VB Collection is 1-based, so Item(colZZZ.Count) right after each Add fetches the
            ' object just added, and its fields are then set in place.
            Dim colZZZ As New Collection
            Dim dblx_br As Double
            Dim objInvoluteSpline As SplineCI
            Dim dblPointO() As Double
            Dim arrX_Y(,) As Double
            Dim RX, RY, dblAngleRt, dbld, dblToothBW,
                dblPsi_bw, dblYbwHalf, dblRbXprime As Double
            Dim P1x, P1y As Double
            Dim dblX_Y() As Double
            Dim arrPointO(,) As Double
            Dim blnUseISO As Boolean

            ' This test runs before every numeric range check. An enum value matching it never
            ' reaches the range branches below, whatever its number.
            If Belt_Pitch = BeltPitch.Gates_PolyChain_GT_8mm Or Belt_Pitch = BeltPitch.Gates_PolyChain_GT_14mm Then
                colZZZ.Add(New SplineCI)
                objInvoluteSpline = colZZZ.Item(colZZZ.Count)
                ' The spline takes all of its points from myDB, so the tooth shape comes
                ' entirely from that data rather than from arcs built here.
                objInvoluteSpline.DB = Me.myDB(False, False)
                objInvoluteSpline.Construction = False
                objInvoluteSpline.Is2d = True
                If Default1.objOptions.Constrain_Involute_Sketch = True Then
                    objInvoluteSpline.Restraint(0) = EntitiesCI.Restraints.Fixed
                Else
                    objInvoluteSpline.Restraint(0) = EntitiesCI.Restraints.None
                End If

                colZZZ.Add(New ArcByCSECI)
                objArc = colZZZ.Item(colZZZ.Count)
                ' myDB(False, False) is the same call that fed the spline. The arc ends reuse
                ' its first value pair, with Y negated for the start, so the arc meets the
                ' spline's data.
                dblPointO = Me.myDB(False, False)

                ' The arc is centred on the origin, so its radius is the length of that value
                ' pair. For example, a pair (3, 4) gives an arc from (3, -4) to (3, 4) with radius
                ' 5.
                objArc.Xs = dblPointO(0)
                objArc.Ys = -dblPointO(1)
                objArc.Xe = dblPointO(0)
                objArc.Ye = dblPointO(1)
                objArc.Xc = 0
                objArc.Yc = 0
                objArc.Direction = -1
                objArc.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Concentric
                objArc.DimensionPartner(0) = 0

            ElseIf Belt_Pitch >= 40 And Belt_Pitch <= 44 Then
                ' Rows are points and columns are X (0) and Y (1). Rows 4 to 7 are mirror images
                ' of rows 0 to 2 across the Y axis.
                ReDim arrPointO(7, 1)

                ' For example, dblHTSPitch = 5 gives dblToothBW = 1.5. The same value is the
                ' radius of r2 and the half-width between the r1 end points.
                dblToothBW = 0.3 * dblHTSPitch
                dbld = dblBlankOD / 2
                dblYbwHalf = dbld - dblPitchToOD - dblToothBW
                ' This solves for x in |C| = d − x, where C = (bw + x, Y) is the r1 centre, so r1
                ' touches the circle of radius d from inside. Worked case: d = 10, dblPitchToOD =
                ' 0.5, bw = 1.5 gives Y = 8. Then x = (64 − 100 + 2.25) / (−23) ≈ 1.467, C ≈
                ' (2.967, 8), and |C| ≈ 8.533 = 10 − 1.467.
                dblRbXprime = (dblYbwHalf ^ 2 - dbld ^ 2 + dblToothBW ^ 2) / (-2 * dbld - 2 * dblToothBW)
                ' dblPsi_bw is the angle of the r1 centre from the +Y axis. Taking P1 on that same
                ' ray at radius d puts it where r1 meets the blank circle. In the worked case, psi
                ' ≈ 0.355 rad.
                dblPsi_bw = Atan((dblToothBW + dblRbXprime) / dblYbwHalf)
                ' Worked case: P1 ≈ (10·sin 0.355, 10·cos 0.355) ≈ (3.48, 9.38). The distance from
                ' P1 to C is ≈ 1.467, which matches the r1 radius.
                P1x = Sin(dblPsi_bw) * dbld
                P1y = Cos(dblPsi_bw) * dbld

                'First point is the center of Arc r1.
                arrPointO(0, 0) = dblToothBW + dblRbXprime
                arrPointO(0, 1) = dblYbwHalf
                'Second point is tangency.
                'Third Point is an endpoint for r2, not a tangency point.
                arrPointO(1, 0) = P1x
                arrPointO(1, 1) = P1y
                arrPointO(2, 0) = dblToothBW
                arrPointO(2, 1) = dblYbwHalf
                'Fourth point is the center for r2.
                arrPointO(3, 0) = 0
                arrPointO(3, 1) = dblYbwHalf
                'Fifth point is the center for r3.
                arrPointO(4, 0) = -arrPointO(0, 0)
                arrPointO(4, 1) = arrPointO(0, 1)
                'Sixth point is endpoint for r3, and not a tangency point.
                arrPointO(5, 0) = -arrPointO(2, 0)
                arrPointO(5, 1) = arrPointO(2, 1)
                arrPointO(6, 0) = -arrPointO(1, 0)
                arrPointO(6, 1) = arrPointO(1, 1)
                arrPointO(7, 0) = -arrPointO(1, 0)
                arrPointO(7, 1) = arrPointO(1, 1)

                'Add r1.
                colZZZ.Add(New ArcByCSECI)
                objArc = colZZZ.Item(colZZZ.Count)
                ' r1 runs from P1 to (bw, Y). That end lies level with the centre and x to its
                ' left, so the r1 radius equals dblRbXprime.
                objArc.Xs = arrPointO(1, 0)
                objArc.Ys = arrPointO(1, 1)
                objArc.Xe = arrPointO(2, 0)
                objArc.Ye = arrPointO(2, 1)
                objArc.Xc = arrPointO(0, 0)
                objArc.Yc = arrPointO(0, 1)
                objArc.Direction = 1
                objArc.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Diameter
                objArc.DimensionName(0) = "GearBeltToothR1"
                objArc.DimX(0) = objLine.Ye / 2
                objArc.DimY(0) = objLine.Xe * 2

                'Add r2.
                colZZZ.Add(New ArcByCSECI)
                objArc = colZZZ.Item(colZZZ.Count)
                ' r2 is centred on the Y axis at height Y with radius bw and spans from (bw, Y) to
                ' (−bw, Y). Its centre lies on the same horizontal line as the r1 centre.
                objArc.Xs = arrPointO(2, 0)
                objArc.Ys = arrPointO(2, 1)
                objArc.Xe = -arrPointO(2, 0)
                objArc.Ye = arrPointO(2, 1)
                objArc.Xc = arrPointO(3, 0)
                objArc.Yc = arrPointO(3, 1)
                objArc.Direction = -1
                objArc.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Diameter
                objArc.DimensionName(0) = "GearBeltToothR2"
                objArc.DimX(0) = objLine.Ye / 2
                objArc.DimY(0) = objLine.Xe * 2
                ' The partner value 1 lines up with the entity just before this one, r1.
                objArc.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Tangent
                objArc.DimensionPartner(1) = 1

                ' This arc mirrors r1 across the Y axis and runs from (−bw, Y) up to the mirrored
                ' P1. Its Direction is 1, the same as r1, because the start and end are swapped in
                ' the mirror.
                colZZZ.Add(New ArcByCSECI)
                objArc = colZZZ.Item(colZZZ.Count)
                objArc.Xs = arrPointO(5, 0)
                objArc.Ys = arrPointO(5, 1)
                objArc.Xe = arrPointO(6, 0)
                objArc.Ye = arrPointO(6, 1)
                objArc.Xc = arrPointO(4, 0)
                objArc.Yc = arrPointO(4, 1)
                objArc.Direction = 1
                objArc.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Tangent
                objArc.DimensionPartner(0) = 1
                ' This is the third entity, and 3 − 2 = 1 lines up with r1, the arc whose radius
                ' it mirrors.
                objArc.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Equal
                objArc.DimensionPartner(1) = 2

                ' With blnForDXF false, two cap lines meet at a point on the Y axis and close the
                ' region above the tooth. With it true, one r5 arc about the origin continues the
                ' outline toward the next tooth.
                If Not blnForDXF Then
                    'Add line.
                    colZZZ.Add(New LineCI)
                    objLine = colZZZ.Item(colZZZ.Count)
                    objLine.Xs = arrPointO(6, 0)
                    objLine.Ys = arrPointO(6, 1)
                    objLine.Xe = 0
                    ' dbld is the blank radius, so the cap apex sits 0.1 INCH above the outside
                    ' circle.
                    objLine.Ye = dbld + 0.1 * INCH
                    objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    objLine.DimensionName(0) = "GearBeltToothCapX1"
                    objLine.DimX(0) = objLine.Ye * 2
                    objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                    objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    objLine.DimensionName(1) = "GearBeltToothCapY1"
                    objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                    objLine.DimY(1) = objLine.Xs * 4

                    colZZZ.Add(New LineCI)
                    objLine = colZZZ.Item(colZZZ.Count)
                    objLine.Xs = 0
                    objLine.Ys = dbld + 0.1 * INCH
                    objLine.Xe = arrPointO(1, 0)
                    objLine.Ye = arrPointO(1, 1)
                    objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    objLine.DimensionName(0) = "GearBeltToothCapX2"
                    objLine.DimX(0) = objLine.Ye * 2
                    objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                    objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    objLine.DimensionName(1) = "GearBeltToothCapY2"
                    objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                    objLine.DimY(1) = objLine.Xs * 4
                Else
                    'Add r5.
                    RX = -arrPointO(1, 0)
                    RY = arrPointO(1, 1)

                    ' This branch and the under-20 branch rotate by +360/N with Direction −1. The
                    ' 30-to-under-42 and non-ISO 20s branches rotate by −360/N with Direction 1.
                    ' The rotation sign and the arc direction change together.
                    RotatePointDBL(RX, RY, 0, 0, (360 / intNumberOfTeeth))

                    colZZZ.Add(New ArcByCSECI)
                    objArc = colZZZ.Item(colZZZ.Count)
                    ' Both ends lie at radius d from the origin: P1 by construction, and RX, RY
                    ' because rotation about the origin keeps the radius. So r5 follows the blank
                    ' circle.
                    objArc.Xs = arrPointO(1, 0)
                    objArc.Ys = arrPointO(1, 1)
                    objArc.Xe = RX
                    objArc.Ye = RY
                    objArc.Xc = 0
                    objArc.Yc = 0
                    objArc.Direction = -1
                End If

            ElseIf Belt_Pitch < 10 Then 'Call Function to obtain involute equations for GT-2 belts.
                colZZZ.Add(New SplineCI)
                objInvoluteSpline = colZZZ.Item(colZZZ.Count)
                objInvoluteSpline.DB = Me.myDB(False, False)
                objInvoluteSpline.Construction = False
                objInvoluteSpline.Is2d = True
                If Default1.objOptions.Constrain_Involute_Sketch = True Then
                    objInvoluteSpline.Restraint(0) = EntitiesCI.Restraints.Fixed
                Else
                    objInvoluteSpline.Restraint(0) = EntitiesCI.Restraints.None
                End If

                colZZZ.Add(New ArcByCSECI)
                objArc = colZZZ.Item(colZZZ.Count)
                dblPointO = Me.myDB(False, False)

                objArc.Xs = dblPointO(0)
                objArc.Ys = -dblPointO(1)
                objArc.Xe = dblPointO(0)
                objArc.Ye = dblPointO(1)
                objArc.Xc = 0
                objArc.Yc = 0
                objArc.Direction = -1
                objArc.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Concentric
                objArc.DimensionPartner(0) = 0

            ElseIf Belt_Pitch >= 30 And Belt_Pitch < 42 Then
                ' Rows 0 to 6 are points on the negative-X side, stored as X and Y. Their mirror
                ' images are made on the fly with −arrX_Y(n, 0) when the right-hand entities are
                ' added.
                ReDim arrX_Y(6, 1)

                'Calculate the locations for the four control points  that will be used to create the belt tooth.
                GetRtXY(Me, RX, RY)
                dblAngleRt = Atan(RX / RY) 'Angle Rt makes with Vertical.

                arrX_Y(0, 0) = -RX
                arrX_Y(0, 1) = RY
                ' Row 1 is Rt beyond the centre along the ray from the origin, using (sin, cos) of
                ' dblAngleRt. It is the point of r1 farthest from the origin, at distance |centre|
                ' + Rt.
                arrX_Y(1, 0) = -(RX + dblRt * Sin(dblAngleRt))
                arrX_Y(1, 1) = RY + dblRt * Cos(dblAngleRt)
                ' dblPA / 2 is in degrees and PI / 180 converts it to radians. For example, dblPA
                ' = 40 gives a 20° flank incline.
                arrX_Y(2, 0) = -(RX - dblRt * Cos(dblPA / 2 * (PI / 180)))  'Tangency with circle Rt and the base incline angle.
                arrX_Y(2, 1) = RY + Sin(dblPA / 2 * (PI / 180)) * dblRt
                ' dblx_br is the tangent length of a fillet of radius dblRb between the root and a
                ' flank that turns 90 − dblPA/2 degrees away from it. For example, dblPA = 40 and
                ' dblRb = 1 give tan 35° ≈ 0.700.
                dblx_br = Tan((90 - dblPA / 2) / 2 * (PI / 180)) * dblRb
                arrX_Y(3, 0) = -(dblBW / 2 - dblx_br)
                ' dblBlankOD / 2 − dblThk_StraightSidesCutsNotUsed is the root-line height. Row 3,
                ' the fillet centre, sits dblRb above it and dblx_br in from the flank corner at X
                ' = −dblBW / 2.
                arrX_Y(3, 1) = dblBlankOD / 2 - dblThk_StraightSidesCutsNotUsed + dblRb
                ' Row 4 lies dblx_br up the inclined flank from the corner at (−dblBW/2, root
                ' height), so the flank line ends where the fillet takes over.
                arrX_Y(4, 0) = -(dblBW / 2 + Sin(dblPA / 2 * (PI / 180)) * dblx_br)
                arrX_Y(4, 1) = dblBlankOD / 2 - dblThk_StraightSidesCutsNotUsed + Cos(dblPA / 2 * (PI / 180)) * dblx_br
                ' Row 5 is directly below the fillet centre on the root line, the point where the
                ' fillet meets the root.
                arrX_Y(5, 0) = -(dblBW / 2 - dblx_br)
                arrX_Y(5, 1) = dblBlankOD / 2 - dblThk_StraightSidesCutsNotUsed
                arrX_Y(6, 0) = -arrX_Y(1, 0)
                arrX_Y(6, 1) = arrX_Y(1, 1)
                ' (−2π / N) / (π / 180) equals −360 / N degrees. For example, 20 teeth gives −18°.
                RotatePointDBL(arrX_Y(6, 0), arrX_Y(6, 1), 0, 0, (-2 * PI / intNumberOfTeeth) / (PI / 180))

                'Add r1.
                colZZZ.Add(New ArcByCSECI)
                objArc = colZZZ.Item(colZZZ.Count)
                objArc.Xs = arrX_Y(1, 0)
                objArc.Ys = arrX_Y(1, 1)
                objArc.Xe = arrX_Y(2, 0)
                objArc.Ye = arrX_Y(2, 1)
                objArc.Xc = arrX_Y(0, 0)
                objArc.Yc = arrX_Y(0, 1)
                objArc.Direction = -1
                objArc.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Diameter
                objArc.DimensionName(0) = "GearBeltToothR1"
                objArc.DimX(0) = objLine.Ye / 2
                objArc.DimY(0) = objLine.Xe * 2

                'Add line.
                colZZZ.Add(New LineCI)
                objLine = colZZZ.Item(colZZZ.Count)
                objLine.Xs = arrX_Y(2, 0)
                objLine.Ys = arrX_Y(2, 1)
                objLine.Xe = arrX_Y(4, 0)
                objLine.Ye = arrX_Y(4, 1)
                objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                objLine.DimensionName(0) = "GearBeltToothX1"
                objLine.DimX(0) = objLine.Ye * 2
                objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                objLine.DimensionName(1) = "GearBeltToothY1"
                objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                objLine.DimY(1) = objLine.Xs * 4
                objLine.DimensionOrientation(2) = EntitiesCI.DimensionOrient.Tangent
                objLine.DimensionPartner(2) = 1

                'Add r2.
                colZZZ.Add(New ArcByCSECI)
                objArc = colZZZ.Item(colZZZ.Count)
                objArc.Xs = arrX_Y(4, 0)
                objArc.Ys = arrX_Y(4, 1)
                objArc.Xe = arrX_Y(5, 0)
                objArc.Ye = arrX_Y(5, 1)
                objArc.Xc = arrX_Y(3, 0)
                objArc.Yc = arrX_Y(3, 1)
                objArc.Direction = 1
                objArc.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Diameter
                objArc.DimensionName(0) = "GearBeltToothR2"
                objArc.DimX(0) = objLine.Ye / 2
                objArc.DimY(0) = objLine.Xe * 2
                objArc.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Tangent
                objArc.DimensionPartner(1) = 1

                'Add line.
                colZZZ.Add(New LineCI)
                ' The root line runs from row 5 to its mirror image, so its length is 2·(dblBW/2 −
                ' dblx_br).
                objLine = colZZZ.Item(colZZZ.Count)
                objLine.Xs = arrX_Y(5, 0)
                objLine.Ys = arrX_Y(5, 1)
                objLine.Xe = -arrX_Y(5, 0)
                objLine.Ye = arrX_Y(5, 1)
                objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Horizontal
                objLine.DimensionName(0) = "GearBeltToothRootX"
                objLine.DimX(0) = objLine.Ye / 2
                objLine.DimY(0) = objLine.Xe * 2
                objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Vertical
                objLine.DimensionName(1) = "GearBeltToothRootY"
                objLine.DimX(1) = objLine.Ye / 1.2
                objLine.DimY(1) = objLine.Xe * 1.2
                objLine.DimensionPartner(1) = 0
                objLine.DimensionOrientation(2) = EntitiesCI.DimensionOrient.Tangent
                objLine.DimensionPartner(2) = 1
                objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal 'Not necessarily horizontal, but where else does it snap to?  This keeps it from jumping.

                '4 Add r3.
                colZZZ.Add(New ArcByCSECI)
                objArc = colZZZ.Item(colZZZ.Count)
                objArc.Xs = -arrX_Y(5, 0)
                objArc.Ys = arrX_Y(5, 1)
                objArc.Xe = -arrX_Y(4, 0)
                objArc.Ye = arrX_Y(4, 1)
                objArc.Xc = -arrX_Y(3, 0)
                objArc.Yc = arrX_Y(3, 1)
                objArc.Direction = 1
                objArc.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Equal
                objArc.DimensionPartner(0) = 2
                objArc.DimX(0) = objLine.Ye / 2
                objArc.DimY(0) = objLine.Xe * 2
                'Make this radius tangent to the root line
                objArc.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Tangent
                objArc.DimensionPartner(1) = 1

                'Add line.
                colZZZ.Add(New LineCI)
                objLine = colZZZ.Item(colZZZ.Count)
                objLine.Xs = -arrX_Y(4, 0)
                objLine.Ys = arrX_Y(4, 1)
                objLine.Xe = -arrX_Y(2, 0)
                objLine.Ye = arrX_Y(2, 1)
                objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                objLine.DimensionName(0) = "GearBeltToothX2"
                objLine.DimX(0) = objLine.Ye * 2
                objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                objLine.DimensionName(1) = "GearBeltToothY2"
                objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                objLine.DimY(1) = objLine.Xs * 4
                objLine.DimensionOrientation(2) = EntitiesCI.DimensionOrient.Tangent
                objLine.DimensionPartner(2) = 1

                'Add r1.
                colZZZ.Add(New ArcByCSECI)
                objArc = colZZZ.Item(colZZZ.Count)
                objArc.Xs = -arrX_Y(2, 0)
                objArc.Ys = arrX_Y(2, 1)
                objArc.Xe = -arrX_Y(1, 0)
                objArc.Ye = arrX_Y(1, 1)
                objArc.Xc = -arrX_Y(0, 0)
                objArc.Yc = arrX_Y(0, 1)
                objArc.Direction = -1
                objArc.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Equal
                objArc.DimensionPartner(0) = 6
                objArc.DimX(0) = objLine.Ye / 2
                objArc.DimY(0) = objLine.Xe * 2
                objArc.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Tangent
                objArc.DimensionPartner(1) = 1

                ' Unlike the other arc branches, the cap apex here is 0.1 INCH above the height of
                ' row 1, not above the blank radius.
                If Not blnForDXF Then
                    'Add line.
                    colZZZ.Add(New LineCI)
                    objLine = colZZZ.Item(colZZZ.Count)
                    objLine.Xs = -arrX_Y(1, 0)
                    objLine.Ys = arrX_Y(1, 1)
                    objLine.Xe = 0
                    objLine.Ye = arrX_Y(1, 1) + 0.1 * INCH
                    objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    objLine.DimensionName(0) = "GearBeltToothCapX1"
                    objLine.DimX(0) = objLine.Ye * 2
                    objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                    objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    objLine.DimensionName(1) = "GearBeltToothCapY1"
                    objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                    objLine.DimY(1) = objLine.Xs * 4

                    colZZZ.Add(New LineCI)
                    objLine = colZZZ.Item(colZZZ.Count)
                    objLine.Xs = 0
                    objLine.Ys = arrX_Y(1, 1) + 0.1 * INCH
                    objLine.Xe = arrX_Y(1, 0)
                    objLine.Ye = arrX_Y(1, 1)
                    objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    objLine.DimensionName(0) = "GearBeltToothCapX2"
                    objLine.DimX(0) = objLine.Ye * 2
                    objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                    objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    objLine.DimensionName(1) = "GearBeltToothCapY2"
                    objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                    objLine.DimY(1) = objLine.Xs * 4
                Else
                    'Add r5.
                    RX = -arrX_Y(1, 0)
                    RY = arrX_Y(1, 1)

                    RotatePointDBL(RX, RY, 0, 0, (-360 / intNumberOfTeeth))

                    colZZZ.Add(New ArcByCSECI)
                    objArc = colZZZ.Item(colZZZ.Count)
                    objArc.Xs = arrX_Y(1, 0)
                    objArc.Ys = arrX_Y(1, 1)
                    objArc.Xe = RX
                    objArc.Ye = RY
                    objArc.Xc = 0
                    objArc.Yc = 0
                    objArc.Direction = 1
                End If

            ElseIf Belt_Pitch < 20 Then
                ' The geometry and entity order match the 40-to-44 branch exactly. The same worked
                ' numbers apply here.
                ReDim arrPointO(7, 1)

                'Calculate the locations for several control points  that will be used to create the belt tooth.
                dblToothBW = 0.3 * dblHTSPitch
                dbld = dblBlankOD / 2
                dblYbwHalf = dbld - dblPitchToOD - dblToothBW
                dblRbXprime = (dblYbwHalf ^ 2 - dbld ^ 2 + dblToothBW ^ 2) / (-2 * dbld - 2 * dblToothBW)
                dblPsi_bw = Atan((dblToothBW + dblRbXprime) / dblYbwHalf)
                P1x = Sin(dblPsi_bw) * dbld
                P1y = Cos(dblPsi_bw) * dbld

                'First point is the center of Arc r1.
                arrPointO(0, 0) = dblToothBW + dblRbXprime
                arrPointO(0, 1) = dblYbwHalf
                'Second point is tangency.
                'Third Point is an endpoint for r2, not a tangency point.
                arrPointO(1, 0) = P1x
                arrPointO(1, 1) = P1y
                arrPointO(2, 0) = dblToothBW
                arrPointO(2, 1) = dblYbwHalf
                'Fourth point is the center for r2.
                arrPointO(3, 0) = 0
                arrPointO(3, 1) = dblYbwHalf
                'Fifth point is the center for r3.
                arrPointO(4, 0) = -arrPointO(0, 0)
                arrPointO(4, 1) = arrPointO(0, 1)
                'Sixth point is endpoint for r3, and not a tangency point.
                arrPointO(5, 0) = -arrPointO(2, 0)
                arrPointO(5, 1) = arrPointO(2, 1)
                arrPointO(6, 0) = -arrPointO(1, 0)
                arrPointO(6, 1) = arrPointO(1, 1)
                arrPointO(7, 0) = -arrPointO(1, 0)
                arrPointO(7, 1) = arrPointO(1, 1)

                'Add r1.
                colZZZ.Add(New ArcByCSECI)
                objArc = colZZZ.Item(colZZZ.Count)
                objArc.Xs = arrPointO(1, 0)
                objArc.Ys = arrPointO(1, 1)
                objArc.Xe = arrPointO(2, 0)
                objArc.Ye = arrPointO(2, 1)
                objArc.Xc = arrPointO(0, 0)
                objArc.Yc = arrPointO(0, 1)
                objArc.Direction = 1
                objArc.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Diameter
                objArc.DimensionName(0) = "GearBeltToothR1"
                objArc.DimX(0) = objLine.Ye / 2
                objArc.DimY(0) = objLine.Xe * 2

                'Add r2.
                colZZZ.Add(New ArcByCSECI)
                objArc = colZZZ.Item(colZZZ.Count)
                objArc.Xs = arrPointO(2, 0)
                objArc.Ys = arrPointO(2, 1)
                objArc.Xe = -arrPointO(2, 0)
                objArc.Ye = arrPointO(2, 1)
                objArc.Xc = arrPointO(3, 0)
                objArc.Yc = arrPointO(3, 1)
                objArc.Direction = -1
                objArc.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Diameter
                objArc.DimensionName(0) = "GearBeltToothR2"
                objArc.DimX(0) = objLine.Ye / 2
                objArc.DimY(0) = objLine.Xe * 2
                objArc.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Tangent
                objArc.DimensionPartner(1) = 1

                colZZZ.Add(New ArcByCSECI)
                objArc = colZZZ.Item(colZZZ.Count)
                objArc.Xs = arrPointO(5, 0)
                objArc.Ys = arrPointO(5, 1)
                objArc.Xe = arrPointO(6, 0)
                objArc.Ye = arrPointO(6, 1)
                objArc.Xc = arrPointO(4, 0)
                objArc.Yc = arrPointO(4, 1)
                objArc.Direction = 1
                objArc.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Tangent
                objArc.DimensionPartner(0) = 1
                objArc.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Equal
                objArc.DimensionPartner(1) = 2

                If Not blnForDXF Then
                    'Add line.
                    colZZZ.Add(New LineCI)
                    objLine = colZZZ.Item(colZZZ.Count)
                    objLine.Xs = arrPointO(6, 0)
                    objLine.Ys = arrPointO(6, 1)
                    objLine.Xe = 0
                    objLine.Ye = dbld + 0.1 * INCH
                    objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    objLine.DimensionName(0) = "GearBeltToothCapX1"
                    objLine.DimX(0) = objLine.Ye * 2
                    objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                    objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    objLine.DimensionName(1) = "GearBeltToothCapY1"
                    objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                    objLine.DimY(1) = objLine.Xs * 4

                    colZZZ.Add(New LineCI)
                    objLine = colZZZ.Item(colZZZ.Count)
                    objLine.Xs = 0
                    objLine.Ys = dbld + 0.1 * INCH
                    objLine.Xe = arrPointO(1, 0)
                    objLine.Ye = arrPointO(1, 1)
                    objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    objLine.DimensionName(0) = "GearBeltToothCapX2"
                    objLine.DimX(0) = objLine.Ye * 2
                    objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                    objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    objLine.DimensionName(1) = "GearBeltToothCapY2"
                    objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                    objLine.DimY(1) = objLine.Xs * 4
                Else
                    'Add r5.
                    RX = arrPointO(6, 0)
                    RY = arrPointO(6, 1)

                    RotatePointDBL(RX, RY, 0, 0, (360 / intNumberOfTeeth))

                    colZZZ.Add(New ArcByCSECI)
                    objArc = colZZZ.Item(colZZZ.Count)
                    objArc.Xs = arrPointO(1, 0)
                    objArc.Ys = arrPointO(1, 1)
                    objArc.Xe = RX
                    objArc.Ye = RY
                    objArc.Xc = 0
                    objArc.Yc = 0
                    objArc.Direction = -1
                End If

            ElseIf Belt_Pitch < 30 Then
                ' blnUseISO stays True only for the HTS/HTD 8mm pitches with at least 22 teeth and
                ' the HTS/HTD 14mm pitches with at least 28 teeth. Every other case uses the arc
                ' construction.
                blnUseISO = True

                ' For example, HTD_8mm with 20 teeth fails the 22-tooth test and gets arcs, while
                ' HTD_14mm with 30 teeth passes and gets the ISO spline.
                Select Case Belt_Pitch
                    Case BeltPitch.HTS_8mm, BeltPitch.HTD_8mm ' STD
                        If Me.intNumberOfTeeth < 22 Then
                            blnUseISO = False
                        End If

                    Case BeltPitch.HTS_14mm, BeltPitch.HTD_14mm 'STD
                        If Me.intNumberOfTeeth < 28 Then
                            blnUseISO = False
                        End If

                    Case Else
                        blnUseISO = False
                End Select

                ' The fallback repeats the 40-to-44 arc construction, except that r5 rotates by
                ' −360/N with Direction 1.
                If blnUseISO = False Then 'Define this apart to eliminatie need to find unknown constants.
                    ReDim arrPointO(7, 1)

                    'Calculate the locations for several control points  that will be used to create the belt tooth.
                    dblToothBW = 0.3 * dblHTSPitch
                    dbld = dblBlankOD / 2
                    dblYbwHalf = dbld - dblPitchToOD - dblToothBW
                    dblRbXprime = (dblYbwHalf ^ 2 - dbld ^ 2 + dblToothBW ^ 2) / (-2 * dbld - 2 * dblToothBW)
                    dblPsi_bw = Atan((dblToothBW + dblRbXprime) / dblYbwHalf)
                    P1x = Sin(dblPsi_bw) * dbld
                    P1y = Cos(dblPsi_bw) * dbld

                    'First point is the center of Arc r1.
                    arrPointO(0, 0) = dblToothBW + dblRbXprime
                    arrPointO(0, 1) = dblYbwHalf
                    'Second point is tangency.
                    'Third Point is an endpoint for r2, not a tangency point.
                    arrPointO(1, 0) = P1x
                    arrPointO(1, 1) = P1y
                    arrPointO(2, 0) = dblToothBW
                    arrPointO(2, 1) = dblYbwHalf
                    'Fourth point is the center for r2.
                    arrPointO(3, 0) = 0
                    arrPointO(3, 1) = dblYbwHalf
                    'Fifth point is the center for r3.
                    arrPointO(4, 0) = -arrPointO(0, 0)
                    arrPointO(4, 1) = arrPointO(0, 1)
                    'Sixth point is endpoint for r3, and not a tangency point.
                    arrPointO(5, 0) = -arrPointO(2, 0)
                    arrPointO(5, 1) = arrPointO(2, 1)
                    arrPointO(6, 0) = -arrPointO(1, 0)
                    arrPointO(6, 1) = arrPointO(1, 1)
                    arrPointO(7, 0) = -arrPointO(1, 0)
                    arrPointO(7, 1) = arrPointO(1, 1)

                    'Add r1.
                    colZZZ.Add(New ArcByCSECI)
                    objArc = colZZZ.Item(colZZZ.Count)
                    objArc.Xs = arrPointO(1, 0)
                    objArc.Ys = arrPointO(1, 1)
                    objArc.Xe = arrPointO(2, 0)
                    objArc.Ye = arrPointO(2, 1)
                    objArc.Xc = arrPointO(0, 0)
                    objArc.Yc = arrPointO(0, 1)
                    objArc.Direction = 1
                    objArc.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Diameter
                    objArc.DimensionName(0) = "GearBeltToothR1"
                    objArc.DimX(0) = objLine.Ye / 2
                    objArc.DimY(0) = objLine.Xe * 2

                    'Add r2.
                    colZZZ.Add(New ArcByCSECI)
                    objArc = colZZZ.Item(colZZZ.Count)
                    objArc.Xs = arrPointO(2, 0)
                    objArc.Ys = arrPointO(2, 1)
                    objArc.Xe = -arrPointO(2, 0)
                    objArc.Ye = arrPointO(2, 1)
                    objArc.Xc = arrPointO(3, 0)
                    objArc.Yc = arrPointO(3, 1)
                    objArc.Direction = -1
                    objArc.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Diameter
                    objArc.DimensionName(0) = "GearBeltToothR2"
                    objArc.DimX(0) = objLine.Ye / 2
                    objArc.DimY(0) = objLine.Xe * 2
                    objArc.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Tangent
                    objArc.DimensionPartner(1) = 1

                    colZZZ.Add(New ArcByCSECI)
                    objArc = colZZZ.Item(colZZZ.Count)
                    objArc.Xs = arrPointO(5, 0)
                    objArc.Ys = arrPointO(5, 1)
                    objArc.Xe = arrPointO(6, 0)
                    objArc.Ye = arrPointO(6, 1)
                    objArc.Xc = arrPointO(4, 0)
                    objArc.Yc = arrPointO(4, 1)
                    objArc.Direction = 1
                    objArc.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Tangent
                    objArc.DimensionPartner(0) = 1
                    objArc.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Equal
                    objArc.DimensionPartner(1) = 2

                    If Not blnForDXF Then
                        'Add line.
                        colZZZ.Add(New LineCI)
                        objLine = colZZZ.Item(colZZZ.Count)
                        objLine.Xs = arrPointO(6, 0)
                        objLine.Ys = arrPointO(6, 1)
                        objLine.Xe = 0
                        objLine.Ye = dbld + 0.1 * INCH
                        objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                        objLine.DimensionName(0) = "GearBeltToothCapX1"
                        objLine.DimX(0) = objLine.Ye * 2
                        objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                        objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                        objLine.DimensionName(1) = "GearBeltToothCapY1"
                        objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                        objLine.DimY(1) = objLine.Xs * 4

                        colZZZ.Add(New LineCI)
                        objLine = colZZZ.Item(colZZZ.Count)
                        objLine.Xs = 0
                        objLine.Ys = dbld + 0.1 * INCH
                        objLine.Xe = arrPointO(1, 0)
                        objLine.Ye = arrPointO(1, 1)
                        objLine.DimensionOrientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                        objLine.DimensionName(0) = "GearBeltToothCapX2"
                        objLine.DimX(0) = objLine.Ye * 2
                        objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                        objLine.DimensionOrientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                        objLine.DimensionName(1) = "GearBeltToothCapY2"
                        objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                        objLine.DimY(1) = objLine.Xs * 4
                    Else
                        'Add r5.
                        RX = -arrPointO(1, 0)
                        RY = arrPointO(1, 1)

                        RotatePointDBL(RX, RY, 0, 0, (-360 / intNumberOfTeeth))

                        colZZZ.Add(New ArcByCSECI)
                        objArc = colZZZ.Item(colZZZ.Count)
                        objArc.Xs = arrPointO(1, 0)
                        objArc.Ys = arrPointO(1, 1)
                        objArc.Xe = RX
                        objArc.Ye = RY
                        objArc.Xc = 0
                        objArc.Yc = 0
                        objArc.Direction = 1
                    End If
                Else
                    'ISO_13050-System_H
                    Call Get_ISO_13050_System_H_ToothPoints(Me, dblX_Y)
                    colZZZ.Add(New SplineCI)
                    objInvoluteSpline = colZZZ.Item(colZZZ.Count)
                    objInvoluteSpline.DB = dblX_Y
                    objInvoluteSpline.Construction = False
                    objInvoluteSpline.Is2d = True
                    ' With the option on, the spline is Fixed in the sketch. With it off, it gets
                    ' no restraint and stays free to move.
                    If Default1.objOptions.Constrain_Involute_Sketch = True Then
                        objInvoluteSpline.Restraint(0) = EntitiesCI.Restraints.Fixed
                    Else
                        objInvoluteSpline.Restraint(0) = EntitiesCI.Restraints.None
                    End If
                End If
            End If

            ' A Belt_Pitch above 44 that fails the first Gates test matches none of the branches,
            ' so the caller gets an empty Collection.
            Return colZZZ

        End Get
        Set(value As Collection)
            ' The Get never reads m_colToothEntities. It rebuilds the collection from the current
            ' fields on every call.
            m_colToothEntities = value
        End Set
    End Property

    ''' <summary>
    ''' Browsable(False) hides this property from property-grid style editors.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property colAuxiliarySketch As Collection
        Get
            ' Each Get returns a new one-entity Collection built from the current
            ' dblPitchDiameter. The Set only writes m_colAuxiliarySketch, which the Get does not
            ' read.
            Dim colAux As New Collection
            Dim objCircle As CircleCI = New CircleCI

            colAux.Add(New CircleCI)
            objCircle = colAux.Item(colAux.Count)
            objCircle.Xc = 0
            objCircle.Yc = 0
            objCircle.Zc = 0
            ' The circle's size follows dblPitchDiameter directly. For example, a 50 pitch
            ' diameter gives a circle of radius 25 about the origin.
            objCircle.Diameter = dblPitchDiameter
            objCircle.DimensionName(0) = "PitchDiameter"
            objCircle.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Diameter
            ' The diameter label is placed at (D, D), outside the circle, because that point lies
            ' D·√2 from the centre while the radius is only D/2.
            objCircle.DimX(0) = dblPitchDiameter
            objCircle.DimY(0) = dblPitchDiameter
            ' As construction geometry, the circle serves as a reference and dimension carrier
            ' rather than part of the tooth outline.
            objCircle.Construction = True
            ' The second dimension slot makes the circle concentric with partner 0, the same value
            ' the closing arc in the spline branches uses.
            objCircle.DimensionOrientation(1) = EntitiesCI.DimensionOrient.Concentric
            objCircle.DimensionPartner(1) = 0

            Return colAux
        End Get
        Set(value As Collection)
            m_colAuxiliarySketch = value
        End Set
    End Property

#End Region
End Class
