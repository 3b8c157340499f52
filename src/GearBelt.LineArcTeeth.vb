' Builds one tooth profile of the GearBelt blank as an ordered Collection of 2D sketch entities,
' which are lines, arcs and, for the two GT pitches, one spline. Belt_Pitch picks one of five
' profile families. The geometry comes from instance fields such as dblBlankOD, dblPitchToOD,
' dblHTSPitch, dblRt, dblPA, dblRb, dblBW, dblThk and intNumberOfTeeth, or from
' GetTypeRToothPoints, GetRtXY and GetHTDToothPoints, which fill the arrays handed to them.
' blnForDXF only changes how the open profile is closed: either two lines meeting at a point above
' the tooth on the y axis, or one arc about the origin whose end is turned by one tooth angle of
' 360 / intNumberOfTeeth degrees. Each entity also carries dimension orientations, names, partner
' offsets and restraints in the order it is added.
Option Explicit On

Imports System.Math
Imports Microsoft.VisualBasic.Constants
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Soap
Imports GearTrax.DatabaseAccessFunctions

Partial Public Class GearBelt : Inherits HubBore

#Region "Properties"

#Region "HiddenProperties"

#Region "GenerateEntitiesCollection"

    ''' <summary>
    ''' The Get builds a new collection from the current field values every time it is read. The
    ''' branches are tested in order and the first match wins: the two GT pitches, then 40 to 44,
    ''' then below 10 or 30 to 41, then below 20, then below 30. Because 40 and 41 are taken by the
    ''' second test, the third branch in practice serves pitches below 10 and 30 to 39. A pitch of
    ''' 45 or more that is not one of the two GT values matches no branch, and an empty collection
    ''' is returned.
    ''' </summary>
    Public Property colToothEntitiesByLinesArcs(ByVal blnForDXF As Boolean) As Collection
        Get
            ' objLine is created here rather than left unset because, in several branches, the
            ' first arcs read objLine.Ye and objLine.Xe to place their dimension labels before any
            ' line has been added.
            Dim objLine As New LineCI
            Dim objArc As New ArcByCSECI
            ' objSpline is only assigned in the GT branch, where it receives the single spline
            ' entity.
            Dim objSpline As SplineCI
            Dim colToothEntities As New Collection
            ' For the GT pitches the whole flank comes from a point table, so the tooth is one
            ' spline plus the closing geometry.
            If Belt_Pitch = BeltPitch.Gates_PolyChain_GT_8mm Or Belt_Pitch = BeltPitch.Gates_PolyChain_GT_14mm Then
                ' dblR holds 23 points as rows 0 to 22, with x in column 0 and y in column 1, and
                ' dblPts holds the same 46 values flattened.
                Dim dblR(,) As Double = New Double(22, 1) {}, dblPts() As Double = New Double(45) {}
                ' The array is a reference type, so GetTypeRToothPoints writes into the same dblR
                ' that is read below.
                GetTypeRToothPoints(Me, dblR)
                Dim intC As Int16
                ' The points are flattened as x, y pairs, so point k lands at dblPts(2k) and
                ' dblPts(2k + 1); for example, point 5 goes to indices 10 and 11 and point 22 goes
                ' to 44 and 45.
                For intC = 0 To 22
                    dblPts(intC * 2) = dblR(intC, 0)
                    dblPts(intC * 2 + 1) = dblR(intC, 1)
                Next
                ' Collection is indexed from 1, so Item(Count) right after Add returns the entity
                ' just appended, and its properties are then filled in through that handle; the
                ' same add-then-fetch pattern is used for every entity below.
                colToothEntities.Add(New SplineCI)
                objSpline = colToothEntities.Item(colToothEntities.Count)
                objSpline.DB = dblPts
                objSpline.Construction = False
                objSpline.Is2d = True
                ' The spline is only locked in place when the user option to constrain the
                ' involute sketch is on; otherwise it is left free.
                If Default1.objOptions.Constrain_Involute_Sketch Then
                    objSpline.Restraint(0) = EntitiesCI.Restraints.Fixed
                Else
                    objSpline.Restraint(0) = EntitiesCI.Restraints.None
                End If

                ' In sketch mode the profile is closed with two lines that meet on the y axis.
                ' Their end points are the first spline point (x0, y0) and its mirror (-x0, y0).
                If Not blnForDXF Then
                    colToothEntities.Add(New LineCI)
                    objLine = colToothEntities.Item(colToothEntities.Count)
                    objLine.Xs = dblPts(0)
                    objLine.Ys = dblPts(1)
                    objLine.Xe = 0
                    ' The apex height is x0 + y0, so with x0 = 2 and y0 = 9 the lines run from (2,
                    ' 9) to (0, 11) and then to (-2, 9).
                    objLine.Ye = dblPts(0) + dblPts(1)
                    colToothEntities.Add(New LineCI)
                    objLine = colToothEntities.Item(colToothEntities.Count)
                    objLine.Xs = 0
                    objLine.Ys = dblPts(0) + dblPts(1)
                    objLine.Xe = -dblPts(0)
                    objLine.Ye = dblPts(1)
                Else
                    ' For DXF the mirror of the first spline point is turned by one tooth angle
                    ' about the origin. The arc then follows a circle of that point's radius to
                    ' the next tooth.
                    Dim dblX As Double = -dblPts(0), dblY As Double = dblPts(1)
                    ' With 30 teeth the turn is -12 degrees; a tooth count of zero would make the
                    ' angle infinite.
                    RotatePointDBL(dblX, dblY, 0, 0, (-360 / intNumberOfTeeth))
                    colToothEntities.Add(New ArcByCSECI)
                    objArc = colToothEntities.Item(colToothEntities.Count)
                    objArc.Xs = dblPts(0)
                    objArc.Ys = dblPts(1)
                    objArc.Xe = dblX
                    objArc.Ye = dblY
                    objArc.Xc = 0
                    objArc.Yc = 0
                    ' The closing arc runs with Direction 1 after a negative turn. The notch
                    ' branches below turn the other way and use Direction -1.
                    objArc.Direction = 1
                End If
            ElseIf Belt_Pitch >= 40 And Belt_Pitch <= 44 Then
                ' dblD holds eight points, each as x in column 0 and y in column 1; rows 0 to 6
                ' are read below.
                Dim dblD(,) As Double = New Double(7, 1) {}

                ' The overlap is 30 percent of dblHTSPitch and becomes the radius of the central
                ' notch arc R2.
                Dim dblOverlap As Double = 0.3 * dblHTSPitch
                Dim dblRCenter As Double = dblBlankOD / 2
                ' dblNotchPoint is the height of the notch arc centres: the blank radius less
                ' dblPitchToOD less the overlap.
                Dim dblNotchPoint As Double = dblRCenter - dblPitchToOD - dblOverlap
                ' CN solves sqrt((overlap + CN)^2 + notch^2) = R - CN, which places the R1 arc, of
                ' radius CN, inside the blank circle and touching it. Example: R = 10,
                ' dblPitchToOD = 1 and overlap = 1 give notch = 8 and CN = (64 - 100 + 1) / (-22)
                ' = 1.591, so the centre at (2.591, 8) lies 8.409 = 10 - 1.591 from the origin.
                Dim CN As Double = ((dblNotchPoint ^ 2) - (dblRCenter ^ 2) + (dblOverlap ^ 2)) / (-2 * dblRCenter - 2 * dblOverlap)
                ' The angle is measured from the y axis to the R1 centre, so the point on the
                ' blank circle at that angle lies on the same ray and is where R1 touches the
                ' circle.
                Dim dblAngle As Double = Atan((dblOverlap + CN) / dblNotchPoint)
                ' Continuing the example, the angle is atan(2.591 / 8) = 17.9 degrees, and the
                ' tangent point is about (3.08, 9.51).
                Dim dblX As Double = (Sin(dblAngle) * dblRCenter)
                Dim dblY As Double = (Cos(dblAngle) * dblRCenter)
                ' Point 0 is the R1 centre, point 1 the tangent point on the blank circle, point 2
                ' the joint of R1 and R2 at (overlap, notch), and point 3 the R2 centre on the y
                ' axis; points 4 to 6 mirror 0, 2 and 1 across the y axis.
                dblD(0, 0) = dblOverlap + CN
                dblD(0, 1) = dblNotchPoint
                dblD(1, 0) = dblX
                dblD(1, 1) = dblY
                dblD(2, 0) = dblOverlap
                dblD(2, 1) = dblNotchPoint
                dblD(3, 0) = 0
                dblD(3, 1) = dblNotchPoint
                dblD(4, 0) = -dblD(0, 0)
                dblD(4, 1) = dblD(0, 1)
                dblD(5, 0) = -dblD(2, 0)
                dblD(5, 1) = dblD(2, 1)
                dblD(6, 0) = -dblD(1, 0)
                dblD(6, 1) = dblD(1, 1)
                dblD(7, 0) = -dblD(1, 0)
                dblD(7, 1) = dblD(1, 1)

                ' The R1 arc runs from the blank circle at point 1 down to point 2 about centre
                ' point 0, with radius CN.
                colToothEntities.Add(New ArcByCSECI)
                objArc = colToothEntities.Item(colToothEntities.Count)
                objArc.Xs = dblD(1, 0)
                objArc.Ys = dblD(1, 1)
                objArc.Xe = dblD(2, 0)
                objArc.Ye = dblD(2, 1)
                objArc.Xc = dblD(0, 0)
                objArc.Yc = dblD(0, 1)
                objArc.Direction = 1
                objArc.Dimension(0) = EntitiesCI.DimensionOrient.Diameter
                objArc.DimensionName(0) = "GearBeltToothR1"
                objArc.DimX(0) = objLine.Ye / 2
                objArc.DimY(0) = objLine.Xe * 2

                ' The R2 arc spans from (overlap, notch) to (-overlap, notch) about (0, notch).
                ' Its centre and the R1 centre both lie on y = notch, so the two arcs meet
                ' tangentially at point 2, and partner 1 refers to the entity added just before.
                colToothEntities.Add(New ArcByCSECI)
                objArc = colToothEntities.Item(colToothEntities.Count)
                objArc.Xs = dblD(2, 0)
                objArc.Ys = dblD(2, 1)
                objArc.Xe = -dblD(2, 0)
                objArc.Ye = dblD(2, 1)
                objArc.Xc = dblD(3, 0)
                objArc.Yc = dblD(3, 1)
                objArc.Direction = -1
                objArc.Dimension(0) = EntitiesCI.DimensionOrient.Diameter
                objArc.DimensionName(0) = "GearBeltToothR2"
                objArc.DimX(0) = objLine.Ye / 2
                objArc.DimY(0) = objLine.Xe * 2
                objArc.Dimension(1) = EntitiesCI.DimensionOrient.Tangent
                objArc.DimensionPartner(1) = 1

                ' This arc mirrors R1 from point 5 to point 6. Counting two entities back from it
                ' lands on the first R1 arc, which is the partner for its Equal dimension.
                colToothEntities.Add(New ArcByCSECI)
                objArc = colToothEntities.Item(colToothEntities.Count)
                objArc.Xs = dblD(5, 0)
                objArc.Ys = dblD(5, 1)
                objArc.Xe = dblD(6, 0)
                objArc.Ye = dblD(6, 1)
                objArc.Xc = dblD(4, 0)
                objArc.Yc = dblD(4, 1)
                objArc.Direction = 1
                objArc.Dimension(0) = EntitiesCI.DimensionOrient.Tangent
                objArc.DimensionPartner(0) = 1
                objArc.Dimension(1) = EntitiesCI.DimensionOrient.Equal
                objArc.DimensionPartner(1) = 2

                ' In sketch mode two cap lines close the notch from the mirrored tangent point to
                ' a peak on the y axis and back to point 1.
                If Not blnForDXF Then
                    colToothEntities.Add(New LineCI)
                    objLine = colToothEntities.Item(colToothEntities.Count)
                    objLine.Xs = dblD(6, 0)
                    objLine.Ys = dblD(6, 1)
                    objLine.Xe = 0
                    ' The peak sits a tenth of Inch above the blank radius, so it always lies
                    ' outside the blank circle.
                    objLine.Ye = dblBlankOD / 2 + 0.1 * Inch
                    objLine.Dimension(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    objLine.DimensionName(0) = "GearBeltToothCapX1"
                    objLine.DimX(0) = objLine.Ye * 2
                    objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                    objLine.Dimension(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    objLine.DimensionName(1) = "GearBeltToothCapY1"
                    objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                    objLine.DimY(1) = objLine.Xs * 4

                    colToothEntities.Add(New LineCI)
                    objLine = colToothEntities.Item(colToothEntities.Count)
                    objLine.Xs = 0
                    objLine.Ys = dblBlankOD / 2 + 0.1 * Inch
                    objLine.Xe = dblD(1, 0)
                    objLine.Ye = dblD(1, 1)
                    objLine.Dimension(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    objLine.DimensionName(0) = "GearBeltToothCapX2"
                    objLine.DimX(0) = objLine.Ye * 2
                    objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                    objLine.Dimension(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    objLine.DimensionName(1) = "GearBeltToothCapY2"
                    objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                    objLine.DimY(1) = objLine.Xs * 4
                Else
                    ' For DXF the mirror of point 1 (the same point as point 6) is turned by +360
                    ' / N degrees, and an arc on the blank circle about the origin joins point 1
                    ' to it with Direction -1. For example, 24 teeth give a 15 degree turn.
                    Dim dblTempX As Double = -dblD(1, 0), dblTempY As Double = dblD(1, 1)
                    RotatePointDBL(dblTempX, dblTempY, 0, 0, (360 / intNumberOfTeeth))
                    colToothEntities.Add(New ArcByCSECI)
                    objArc = colToothEntities.Item(colToothEntities.Count)
                    objArc.Xs = dblD(1, 0)
                    objArc.Ys = dblD(1, 1)
                    objArc.Xe = dblTempX
                    objArc.Ye = dblTempY
                    objArc.Xc = 0
                    objArc.Yc = 0
                    objArc.Direction = -1
                End If
            ElseIf Belt_Pitch < 10 Or (Belt_Pitch >= 30 And Belt_Pitch < 42) Then
                Dim dblXR As Double, dblYR As Double
                Dim dblS(,) As Double = New Double(6, 1) {}
                Dim dblI As Double = Inch
                ' GetRtXY supplies dblXR and dblYR, and the left tip-arc centre is placed at
                ' (-dblXR, dblYR) in dblS(0).
                GetRtXY(Me, dblXR, dblYR)
                ' dblA is the angle of the tip centre from the y axis. If dblYR is 0, the Double
                ' division gives an infinity and Atan returns a right angle instead of raising an
                ' error.
                Dim dblA As Double = Atan(dblXR / dblYR)
                dblS(0, 0) = -dblXR
                dblS(0, 1) = dblYR
                ' Point 1 lies one dblRt further out along the ray from the origin through the tip
                ' centre, so it is the point of the tip arc farthest from the origin.
                dblS(1, 0) = -(dblXR + dblRt * Sin(dblA))
                dblS(1, 1) = dblYR + dblRt * Cos(dblA)
                ' Point 2 is the tip-arc point at angle dblPA / 2 from the +x direction about the
                ' tip centre. The flank line starts there.
                dblS(2, 0) = -(dblXR - dblRt * Cos(dblPA / 2 * DegToRad))
                dblS(2, 1) = dblYR + Sin(dblPA / 2 * DegToRad) * dblRt
                ' The offset is the tangent length of a fillet of radius dblRb set between the
                ' root line and a flank tilted dblPA / 2 from vertical. For example, dblPA = 40
                ' and dblRb = 1 give tan(35 degrees) = 0.700.
                Dim dblOffset As Double = Tan((90 - dblPA / 2) / 2 * DegToRad) * dblRb
                ' The fillet centre sits dblRb above the root line at y = dblBlankOD / 2 - dblThk,
                ' and the offset lies inward from the corner at x = -dblBW / 2.
                dblS(3, 0) = -(dblBW / 2 - dblOffset)
                dblS(3, 1) = dblBlankOD / 2 - dblThk + dblRb
                ' Point 4 is the fillet's tangent point on the flank, found by walking the offset
                ' from the corner along the flank direction (-sin, cos) of dblPA / 2.
                dblS(4, 0) = -(dblBW / 2 + Sin((dblPA / 2) * DegToRad) * dblOffset)
                dblS(4, 1) = dblBlankOD / 2 - dblThk + (Cos((dblPA / 2) * DegToRad) * dblOffset)
                ' Point 5 is the fillet's tangent point on the root line, directly below the
                ' fillet centre.
                dblS(5, 0) = -(dblBW / 2 - dblOffset)
                dblS(5, 1) = dblBlankOD / 2 - dblThk
                dblS(6, 0) = -dblS(1, 0)
                dblS(6, 1) = dblS(1, 1)
                RotatePointDBL(dblS(6, 0), dblS(6, 1), 0, 0, (-((2 * PI) / intNumberOfTeeth) / DegToRad))

                ' The left tip arc runs from point 1 to point 2 about the tip centre with
                ' Direction -1. Its Diameter dimension is named GearBeltToothR1.
                colToothEntities.Add(New ArcByCSECI)
                objArc = colToothEntities.Item(colToothEntities.Count)
                objArc.Xs = dblS(1, 0)
                objArc.Ys = dblS(1, 1)
                objArc.Xe = dblS(2, 0)
                objArc.Ye = dblS(2, 1)
                objArc.Xc = dblS(0, 0)
                objArc.Yc = dblS(0, 1)
                objArc.Direction = -1
                objArc.Dimension(0) = EntitiesCI.DimensionOrient.Diameter
                objArc.DimensionName(0) = "GearBeltToothR1"
                objArc.DimX(0) = objLine.Ye / 2
                objArc.DimY(0) = objLine.Xe * 2

                ' The left flank is a straight line from the end of the tip arc down to the fillet
                ' tangent point. Its tangent partner is the tip arc added just before.
                colToothEntities.Add(New LineCI)
                objLine = colToothEntities.Item(colToothEntities.Count)
                objLine.Xs = dblS(2, 0)
                objLine.Ys = dblS(2, 1)
                objLine.Xe = dblS(4, 0)
                objLine.Ye = dblS(4, 1)
                objLine.Dimension(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                objLine.DimensionName(0) = "GearBeltToothX1"
                objLine.DimX(0) = objLine.Ye * 2
                objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                objLine.Dimension(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                objLine.DimensionName(1) = "GearBeltToothY1"
                objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                objLine.DimY(1) = objLine.Xs * 4
                objLine.Dimension(2) = EntitiesCI.DimensionOrient.Tangent
                objLine.DimensionPartner(2) = 1

                ' The left root fillet runs from the flank at point 4 to the root line at point 5
                ' about centre point 3, and is tangent to the flank.
                colToothEntities.Add(New ArcByCSECI)
                objArc = colToothEntities.Item(colToothEntities.Count)
                objArc.Xs = dblS(4, 0)
                objArc.Ys = dblS(4, 1)
                objArc.Xe = dblS(5, 0)
                objArc.Ye = dblS(5, 1)
                objArc.Xc = dblS(3, 0)
                objArc.Yc = dblS(3, 1)
                objArc.Direction = 1
                objArc.Dimension(0) = EntitiesCI.DimensionOrient.Diameter
                objArc.DimensionName(0) = "GearBeltToothR2"
                objArc.DimX(0) = objLine.Ye / 2
                objArc.DimY(0) = objLine.Xe * 2
                objArc.Dimension(1) = EntitiesCI.DimensionOrient.Tangent
                objArc.DimensionPartner(1) = 1

                ' The root line spans from point 5 to its mirror at the same height. It is
                ' restrained horizontal, and is tangent to the fillet before it.
                colToothEntities.Add(New LineCI)
                objLine = colToothEntities.Item(colToothEntities.Count)
                objLine.Xs = dblS(5, 0)
                objLine.Ys = dblS(5, 1)
                objLine.Xe = -dblS(5, 0)
                objLine.Ye = dblS(5, 1)
                objLine.Dimension(0) = EntitiesCI.DimensionOrient.Horizontal
                objLine.DimensionName(0) = "GearBeltToothRootX"
                objLine.DimX(0) = objLine.Ye / 2
                objLine.DimY(0) = objLine.Xe * 2
                objLine.Dimension(1) = EntitiesCI.DimensionOrient.Vertical
                objLine.DimensionName(1) = "GearBeltToothRootY"
                objLine.DimX(1) = objLine.Ye / 1.2
                objLine.DimY(1) = objLine.Xe * 1.2
                objLine.DimensionPartner(1) = 0
                objLine.Dimension(2) = EntitiesCI.DimensionOrient.Tangent
                objLine.DimensionPartner(2) = 1
                objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal

                ' The right fillet is the mirror image of the left one. Counting two entities back
                ' lands on the left fillet, its Equal partner.
                colToothEntities.Add(New ArcByCSECI)
                objArc = colToothEntities.Item(colToothEntities.Count)
                objArc.Xs = -dblS(5, 0)
                objArc.Ys = dblS(5, 1)
                objArc.Xe = -dblS(4, 0)
                objArc.Ye = dblS(4, 1)
                objArc.Xc = -dblS(3, 0)
                objArc.Yc = dblS(3, 1)
                objArc.Direction = 1
                objArc.Dimension(0) = EntitiesCI.DimensionOrient.Equal
                objArc.DimensionPartner(0) = 2
                objArc.DimX(0) = objLine.Ye / 2
                objArc.DimY(0) = objLine.Xe * 2
                objArc.Dimension(1) = EntitiesCI.DimensionOrient.Tangent
                objArc.DimensionPartner(1) = 1

                ' The right flank mirrors the left one, running from the right fillet up to the
                ' right tip arc.
                colToothEntities.Add(New LineCI)
                objLine = colToothEntities.Item(colToothEntities.Count)
                objLine.Xs = -dblS(4, 0)
                objLine.Ys = dblS(4, 1)
                objLine.Xe = -dblS(2, 0)
                objLine.Ye = dblS(2, 1)
                objLine.Dimension(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                objLine.DimensionName(0) = "GearBeltToothX2"
                objLine.DimX(0) = objLine.Ye * 2
                objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                objLine.Dimension(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                objLine.DimensionName(1) = "GearBeltToothY2"
                objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                objLine.DimY(1) = objLine.Xs * 4
                objLine.Dimension(2) = EntitiesCI.DimensionOrient.Tangent
                objLine.DimensionPartner(2) = 1

                ' The right tip arc mirrors the left one. As the seventh entity, counting six back
                ' lands on the first entity, the left tip arc, which is its Equal partner.
                colToothEntities.Add(New ArcByCSECI)
                objArc = colToothEntities.Item(colToothEntities.Count)
                objArc.Xs = -dblS(2, 0)
                objArc.Ys = dblS(2, 1)
                objArc.Xe = -dblS(1, 0)
                objArc.Ye = dblS(1, 1)
                objArc.Xc = -dblS(0, 0)
                objArc.Yc = dblS(0, 1)
                objArc.Direction = -1
                objArc.Dimension(0) = EntitiesCI.DimensionOrient.Equal
                objArc.DimensionPartner(0) = 6
                objArc.DimX(0) = objLine.Ye / 2
                objArc.DimY(0) = objLine.Xe * 2
                objArc.Dimension(1) = EntitiesCI.DimensionOrient.Tangent
                objArc.DimensionPartner(1) = 1
                ' Here the cap peak is a tenth of Inch above the tip point's height rather than
                ' above the blank radius.
                If Not blnForDXF Then
                    colToothEntities.Add(New LineCI)
                    objLine = colToothEntities.Item(colToothEntities.Count)
                    objLine.Xs = -dblS(1, 0)
                    objLine.Ys = dblS(1, 1)
                    objLine.Xe = 0
                    objLine.Ye = dblS(1, 1) + 0.1 * Inch
                    objLine.Dimension(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    objLine.DimensionName(0) = "GearBeltToothCapX1"
                    objLine.DimX(0) = objLine.Ye * 2
                    objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                    objLine.Dimension(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    objLine.DimensionName(1) = "GearBeltToothCapY1"
                    objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                    objLine.DimY(1) = objLine.Xs * 4

                    colToothEntities.Add(New LineCI)
                    objLine = colToothEntities.Item(colToothEntities.Count)
                    objLine.Xs = 0
                    objLine.Ys = dblS(1, 1) + 0.1 * Inch
                    objLine.Xe = dblS(1, 0)
                    objLine.Ye = dblS(1, 1)
                    objLine.Dimension(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    objLine.DimensionName(0) = "GearBeltToothCapX2"
                    objLine.DimX(0) = objLine.Ye * 2
                    objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                    objLine.Dimension(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    objLine.DimensionName(1) = "GearBeltToothCapY2"
                    objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                    objLine.DimY(1) = objLine.Xs * 4
                Else
                    ' The DXF closing arc goes from point 1 to its mirror turned by -360 / N
                    ' degrees, about the origin with Direction 1.
                    Dim dblX As Double = -dblS(1, 0), dblY As Double = dblS(1, 1)
                    RotatePointDBL(dblX, dblY, 0, 0, (-360 / intNumberOfTeeth))
                    colToothEntities.Add(New ArcByCSECI)
                    objArc = colToothEntities.Item(colToothEntities.Count)
                    objArc.Xs = dblS(1, 0)
                    objArc.Ys = dblS(1, 1)
                    objArc.Xe = dblX
                    objArc.Ye = dblY
                    objArc.Xc = 0
                    objArc.Yc = 0
                    objArc.Direction = 1
                End If

            ElseIf Belt_Pitch < 20 Then
                Dim dblD(,) As Double = New Double(7, 1) {}

                Dim dblOverlap As Double = 0.3 * dblHTSPitch
                Dim dblRCenter As Double = dblBlankOD / 2
                Dim dblNotchPoint As Double = dblRCenter - dblPitchToOD - dblOverlap
                Dim CN As Double = ((dblNotchPoint ^ 2) - (dblRCenter ^ 2) + (dblOverlap ^ 2)) / (-2 * dblRCenter - 2 * dblOverlap)
                Dim dblAngle As Double = Atan((dblOverlap + CN) / dblNotchPoint)
                Dim dblX As Double = (Sin(dblAngle) * dblRCenter)
                Dim dblY As Double = (Cos(dblAngle) * dblRCenter)
                dblD(0, 0) = dblOverlap + CN
                dblD(0, 1) = dblNotchPoint
                dblD(1, 0) = dblX
                dblD(1, 1) = dblY
                dblD(2, 0) = dblOverlap
                dblD(2, 1) = dblNotchPoint
                dblD(3, 0) = 0
                dblD(3, 1) = dblNotchPoint
                dblD(4, 0) = -dblD(0, 0)
                dblD(4, 1) = dblD(0, 1)
                dblD(5, 0) = -dblD(2, 0)
                dblD(5, 1) = dblD(2, 1)
                dblD(6, 0) = -dblD(1, 0)
                dblD(6, 1) = dblD(1, 1)
                dblD(7, 0) = -dblD(1, 0)
                dblD(7, 1) = dblD(1, 1)

                colToothEntities.Add(New ArcByCSECI)
                objArc = colToothEntities.Item(colToothEntities.Count)
                objArc.Xs = dblD(1, 0)
                objArc.Ys = dblD(1, 1)
                objArc.Xe = dblD(2, 0)
                objArc.Ye = dblD(2, 1)
                objArc.Xc = dblD(0, 0)
                objArc.Yc = dblD(0, 1)
                objArc.Direction = 1
                objArc.Dimension(0) = EntitiesCI.DimensionOrient.Diameter
                objArc.DimensionName(0) = "GearBeltToothR1"
                objArc.DimX(0) = objLine.Ye / 2
                objArc.DimY(0) = objLine.Xe * 2

                colToothEntities.Add(New ArcByCSECI)
                objArc = colToothEntities.Item(colToothEntities.Count)
                objArc.Xs = dblD(2, 0)
                objArc.Ys = dblD(2, 1)
                objArc.Xe = -dblD(2, 0)
                objArc.Ye = dblD(2, 1)
                objArc.Xc = dblD(3, 0)
                objArc.Yc = dblD(3, 1)
                objArc.Direction = -1
                objArc.Dimension(0) = EntitiesCI.DimensionOrient.Diameter
                objArc.DimensionName(0) = "GearBeltToothR2"
                objArc.DimX(0) = objLine.Ye / 2
                objArc.DimY(0) = objLine.Xe * 2
                objArc.Dimension(1) = EntitiesCI.DimensionOrient.Tangent
                objArc.DimensionPartner(1) = 1

                colToothEntities.Add(New ArcByCSECI)
                objArc = colToothEntities.Item(colToothEntities.Count)
                objArc.Xs = dblD(5, 0)
                objArc.Ys = dblD(5, 1)
                objArc.Xe = dblD(6, 0)
                objArc.Ye = dblD(6, 1)
                objArc.Xc = dblD(4, 0)
                objArc.Yc = dblD(4, 1)
                objArc.Direction = 1
                objArc.Dimension(0) = EntitiesCI.DimensionOrient.Tangent
                objArc.DimensionPartner(0) = 1
                objArc.Dimension(1) = EntitiesCI.DimensionOrient.Equal
                objArc.DimensionPartner(1) = 2

                If Not blnForDXF Then
                    colToothEntities.Add(New LineCI)
                    objLine = colToothEntities.Item(colToothEntities.Count)
                    objLine.Xs = dblD(6, 0)
                    objLine.Ys = dblD(6, 1)
                    objLine.Xe = 0
                    objLine.Ye = dblBlankOD / 2 + 0.1 * Inch
                    objLine.Dimension(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    objLine.DimensionName(0) = "GearBeltToothCapX1"
                    objLine.DimX(0) = objLine.Ye * 2
                    objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                    objLine.Dimension(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    objLine.DimensionName(1) = "GearBeltToothCapY1"
                    objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                    objLine.DimY(1) = objLine.Xs * 4

                    colToothEntities.Add(New LineCI)
                    objLine = colToothEntities.Item(colToothEntities.Count)
                    objLine.Xs = 0
                    objLine.Ys = dblBlankOD / 2 + 0.1 * Inch
                    objLine.Xe = dblD(1, 0)
                    objLine.Ye = dblD(1, 1)
                    objLine.Dimension(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    objLine.DimensionName(0) = "GearBeltToothCapX2"
                    objLine.DimX(0) = objLine.Ye * 2
                    objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                    objLine.Dimension(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    objLine.DimensionName(1) = "GearBeltToothCapY2"
                    objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                    objLine.DimY(1) = objLine.Xs * 4
                Else
                    ' dblD(6, 0) is the same value as -dblD(1, 0), so this arc starts and ends
                    ' where the other notch branches do.
                    Dim dblTempX As Double = dblD(6, 0), dblTempY As Double = dblD(6, 1)
                    RotatePointDBL(dblTempX, dblTempY, 0, 0, (360 / intNumberOfTeeth))
                    colToothEntities.Add(New ArcByCSECI)
                    objArc = colToothEntities.Item(colToothEntities.Count)
                    objArc.Xs = dblD(1, 0)
                    objArc.Ys = dblD(1, 1)
                    objArc.Xe = dblTempX
                    objArc.Ye = dblTempY
                    objArc.Xc = 0
                    objArc.Yc = 0
                    objArc.Direction = -1
                End If

            ElseIf Belt_Pitch < 30 Then
                Dim blnCreateSpline As Boolean = True
                Select Case Belt_Pitch
                    Case BeltPitch.HTS_8mm, BeltPitch.HTD_8mm
                        ' For example, an HTD 8 mm belt with 20 teeth gets the notch profile, and
                        ' with 22 teeth it gets the point-based profile.
                        If intNumberOfTeeth < 22 Then blnCreateSpline = False
                    Case BeltPitch.HTS_14mm, BeltPitch.HTD_14mm
                        If intNumberOfTeeth < 28 Then blnCreateSpline = False
                    Case Else
                        blnCreateSpline = False
                End Select
                ' This is the same notch construction as in the 40 to 44 branch, including its
                ' dimension names and closing geometry.
                If blnCreateSpline = False Then
                    Dim dblD(,) As Double = New Double(7, 1) {}
                    Dim dblOverlap As Double = 0.3 * dblHTSPitch
                    Dim dblRCenter As Double = dblBlankOD / 2
                    Dim dblNotchPoint As Double = dblRCenter - dblPitchToOD - dblOverlap
                    Dim CN As Double = ((dblNotchPoint ^ 2) - (dblRCenter ^ 2) + (dblOverlap ^ 2)) / (-2 * dblRCenter - 2 * dblOverlap)
                    Dim dblAngle As Double = Atan((dblOverlap + CN) / dblNotchPoint)
                    Dim dblX As Double = (Sin(dblAngle) * dblRCenter)
                    Dim dblY As Double = (Cos(dblAngle) * dblRCenter)
                    dblD(0, 0) = dblOverlap + CN
                    dblD(0, 1) = dblNotchPoint
                    dblD(1, 0) = dblX
                    dblD(1, 1) = dblY
                    dblD(2, 0) = dblOverlap
                    dblD(2, 1) = dblNotchPoint
                    dblD(3, 0) = 0
                    dblD(3, 1) = dblNotchPoint
                    dblD(4, 0) = -dblD(0, 0)
                    dblD(4, 1) = dblD(0, 1)
                    dblD(5, 0) = -dblD(2, 0)
                    dblD(5, 1) = dblD(2, 1)
                    dblD(6, 0) = -dblD(1, 0)
                    dblD(6, 1) = dblD(1, 1)
                    dblD(7, 0) = -dblD(1, 0)
                    dblD(7, 1) = dblD(1, 1)

                    colToothEntities.Add(New ArcByCSECI)
                    objArc = colToothEntities.Item(colToothEntities.Count)
                    objArc.Xs = dblD(1, 0)
                    objArc.Ys = dblD(1, 1)
                    objArc.Xe = dblD(2, 0)
                    objArc.Ye = dblD(2, 1)
                    objArc.Xc = dblD(0, 0)
                    objArc.Yc = dblD(0, 1)
                    objArc.Direction = 1
                    objArc.Dimension(0) = EntitiesCI.DimensionOrient.Diameter
                    objArc.DimensionName(0) = "GearBeltToothR1"
                    objArc.DimX(0) = objLine.Ye / 2
                    objArc.DimY(0) = objLine.Xe * 2

                    colToothEntities.Add(New ArcByCSECI)
                    objArc = colToothEntities.Item(colToothEntities.Count)
                    objArc.Xs = dblD(2, 0)
                    objArc.Ys = dblD(2, 1)
                    objArc.Xe = -dblD(2, 0)
                    objArc.Ye = dblD(2, 1)
                    objArc.Xc = dblD(3, 0)
                    objArc.Yc = dblD(3, 1)
                    objArc.Direction = -1
                    objArc.Dimension(0) = EntitiesCI.DimensionOrient.Diameter
                    objArc.DimensionName(0) = "GearBeltToothR2"
                    objArc.DimX(0) = objLine.Ye / 2
                    objArc.DimY(0) = objLine.Xe * 2
                    objArc.Dimension(1) = EntitiesCI.DimensionOrient.Tangent
                    objArc.DimensionPartner(1) = 1

                    colToothEntities.Add(New ArcByCSECI)
                    objArc = colToothEntities.Item(colToothEntities.Count)
                    objArc.Xs = dblD(5, 0)
                    objArc.Ys = dblD(5, 1)
                    objArc.Xe = dblD(6, 0)
                    objArc.Ye = dblD(6, 1)
                    objArc.Xc = dblD(4, 0)
                    objArc.Yc = dblD(4, 1)
                    objArc.Direction = 1
                    objArc.Dimension(0) = EntitiesCI.DimensionOrient.Tangent
                    objArc.DimensionPartner(0) = 1
                    objArc.Dimension(1) = EntitiesCI.DimensionOrient.Equal
                    objArc.DimensionPartner(1) = 2

                    If Not blnForDXF Then
                        colToothEntities.Add(New LineCI)
                        objLine = colToothEntities.Item(colToothEntities.Count)
                        objLine.Xs = dblD(6, 0)
                        objLine.Ys = dblD(6, 1)
                        objLine.Xe = 0
                        objLine.Ye = dblBlankOD / 2 + 0.1 * Inch
                        objLine.Dimension(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                        objLine.DimensionName(0) = "GearBeltToothCapX1"
                        objLine.DimX(0) = objLine.Ye * 2
                        objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                        objLine.Dimension(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                        objLine.DimensionName(1) = "GearBeltToothCapY1"
                        objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                        objLine.DimY(1) = objLine.Xs * 4

                        colToothEntities.Add(New LineCI)
                        objLine = colToothEntities.Item(colToothEntities.Count)
                        objLine.Xs = 0
                        objLine.Ys = dblBlankOD / 2 + 0.1 * Inch
                        objLine.Xe = dblD(1, 0)
                        objLine.Ye = dblD(1, 1)
                        objLine.Dimension(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                        objLine.DimensionName(0) = "GearBeltToothCapX2"
                        objLine.DimX(0) = objLine.Ye * 2
                        objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                        objLine.Dimension(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                        objLine.DimensionName(1) = "GearBeltToothCapY2"
                        objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                        objLine.DimY(1) = objLine.Xs * 4
                    Else
                        ' The DXF closing arc starts at point 1 and ends at its mirror turned by
                        ' +360 / N degrees, with Direction -1.
                        Dim dblTempX As Double = -dblD(1, 0), dblTempY As Double = dblD(1, 1)
                        RotatePointDBL(dblTempX, dblTempY, 0, 0, (360 / intNumberOfTeeth))
                        colToothEntities.Add(New ArcByCSECI)
                        objArc = colToothEntities.Item(colToothEntities.Count)
                        objArc.Xs = dblD(1, 0)
                        objArc.Ys = dblD(1, 1)
                        objArc.Xe = dblTempX
                        objArc.Ye = dblTempY
                        objArc.Xc = 0
                        objArc.Yc = 0
                        objArc.Direction = -1
                    End If

                Else

                    ' GetHTDToothPoints fills nine points in dblP. Point 0 is the R1 centre, and
                    ' points 4 and 8 are the centres of the Rt1 and Rt2 arcs.
                    Dim dblP(,) As Double = New Double(8, 1) {}
                    GetHTDToothPoints(Me, dblP)

                    ' A construction line from the origin to the R1 centre is restrained
                    ' horizontal and carries the Center dimension, so it fixes that centre in the
                    ' sketch.
                    colToothEntities.Add(New LineCI)
                    objLine = colToothEntities.Item(colToothEntities.Count)
                    objLine.Xs = 0
                    objLine.Ys = 0
                    objLine.Xe = dblP(0, 0)
                    objLine.Ye = dblP(0, 1)
                    objLine.Construction = True
                    objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                    objLine.Dimension(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    objLine.DimensionName(0) = "Center"

                    ' The Rt1 arc runs from point 3 to point 2 about point 4. Its centre is
                    ' dimensioned horizontally and vertically.
                    colToothEntities.Add(New ArcByCSECI)
                    objArc = colToothEntities.Item(colToothEntities.Count)
                    objArc.Xs = dblP(3, 0)
                    objArc.Ys = dblP(3, 1)
                    objArc.Xe = dblP(2, 0)
                    objArc.Ye = dblP(2, 1)
                    objArc.Xc = dblP(4, 0)
                    objArc.Yc = dblP(4, 1)
                    objArc.Direction = -1
                    objArc.Dimension(0) = EntitiesCI.DimensionOrient.Diameter
                    objArc.DimensionName(0) = "GearBeltToothRt1"
                    objArc.DimX(0) = objArc.Ye / 2
                    objArc.DimY(0) = objArc.Xe * 2
                    objArc.Dimension(1) = EntitiesCI.DimensionOrient.Horizontal
                    objArc.DimensionName(1) = "Rt1X"
                    objArc.DimensionPartner(1) = 0
                    objArc.Dimension(2) = EntitiesCI.DimensionOrient.Vertical
                    objArc.DimensionName(2) = "Rt1Y"
                    objArc.DimensionPartner(2) = 0

                    ' A straight segment from point 2 to point 1 joins Rt1 to R1 and is tangent to
                    ' the Rt1 arc.
                    colToothEntities.Add(New LineCI)
                    objLine = colToothEntities.Item(colToothEntities.Count)
                    objLine.Xs = dblP(2, 0)
                    objLine.Ys = dblP(2, 1)
                    objLine.Xe = dblP(1, 0)
                    objLine.Ye = dblP(1, 1)
                    objLine.Dimension(0) = EntitiesCI.DimensionOrient.Tangent
                    objLine.DimensionPartner(0) = 1

                    ' The R1 arc runs from point 1 to point 5 about point 0. Slot 0 ends as a
                    ' Diameter dimension named GearBeltToothR1 with partner 0, because those
                    ' assignments come after the Tangent ones.
                    colToothEntities.Add(New ArcByCSECI)
                    objArc = colToothEntities.Item(colToothEntities.Count)
                    objArc.Xs = dblP(1, 0)
                    objArc.Ys = dblP(1, 1)
                    objArc.Xe = dblP(5, 0)
                    objArc.Ye = dblP(5, 1)
                    objArc.Xc = dblP(0, 0)
                    objArc.Yc = dblP(0, 1)
                    objArc.Direction = 1
                    objArc.Dimension(0) = EntitiesCI.DimensionOrient.Tangent
                    objArc.DimensionPartner(0) = 1
                    objArc.Dimension(0) = EntitiesCI.DimensionOrient.Diameter
                    objArc.DimensionName(0) = "GearBeltToothR1"
                    objArc.DimensionPartner(0) = 0
                    objArc.DimX(0) = objArc.Ye / 2
                    objArc.DimY(0) = objArc.Xe * 2
                    objArc.Dimension(1) = EntitiesCI.DimensionOrient.Horizontal
                    objArc.DimensionName(1) = "R1X"
                    objArc.DimensionPartner(1) = 0
                    objArc.DimX(1) = objArc.Ye / 2
                    objArc.DimY(1) = objArc.Xe * 2
                    objArc.Dimension(2) = EntitiesCI.DimensionOrient.Vertical
                    objArc.DimensionName(2) = "R1Y"
                    objArc.DimensionPartner(2) = 0
                    objArc.DimX(2) = objArc.Ye / 2
                    objArc.DimY(2) = objArc.Xe * 2

                    ' A straight segment from point 5 to point 6 joins R1 to Rt2 and is tangent to
                    ' the R1 arc.
                    colToothEntities.Add(New LineCI)
                    objLine = colToothEntities.Item(colToothEntities.Count)
                    objLine.Xs = dblP(5, 0)
                    objLine.Ys = dblP(5, 1)
                    objLine.Xe = dblP(6, 0)
                    objLine.Ye = dblP(6, 1)
                    objLine.Dimension(0) = EntitiesCI.DimensionOrient.Tangent
                    objLine.DimensionPartner(0) = 1

                    ' The Rt2 arc runs from point 6 to point 7 about point 8. As with R1, its slot
                    ' 0 is left as a Diameter dimension.
                    colToothEntities.Add(New ArcByCSECI)
                    objArc = colToothEntities.Item(colToothEntities.Count)
                    objArc.Xs = dblP(6, 0)
                    objArc.Ys = dblP(6, 1)
                    objArc.Xe = dblP(7, 0)
                    objArc.Ye = dblP(7, 1)
                    objArc.Xc = dblP(8, 0)
                    objArc.Yc = dblP(8, 1)
                    objArc.Direction = -1
                    objArc.Dimension(0) = EntitiesCI.DimensionOrient.Tangent
                    objArc.DimensionPartner(0) = 1
                    objArc.Dimension(0) = EntitiesCI.DimensionOrient.Diameter
                    objArc.DimensionName(0) = "GearBeltToothRt2"
                    objArc.DimX(0) = objArc.Ye / 2
                    objArc.DimY(0) = objArc.Xe * 2
                    objArc.Dimension(1) = EntitiesCI.DimensionOrient.Horizontal
                    objArc.DimensionName(1) = "Rt2X"
                    objArc.DimensionPartner(1) = 0
                    objArc.DimX(1) = objArc.Ye / 2
                    objArc.DimY(1) = objArc.Xe * 2
                    objArc.Dimension(2) = EntitiesCI.DimensionOrient.Vertical
                    objArc.DimensionName(2) = "Rt2Y"
                    objArc.DimensionPartner(2) = 0
                    objArc.DimX(2) = objArc.Ye / 2
                    objArc.DimY(2) = objArc.Xe * 2

                    ' In sketch mode two fixed lines close the profile through (P7x - P7y, 0) on
                    ' the x axis. For example, P7 = (5, 2) gives (3, 0), after which the second
                    ' line runs back to point 3.
                    If Not blnForDXF Then
                        colToothEntities.Add(New LineCI)
                        objLine = colToothEntities.Item(colToothEntities.Count)
                        objLine.Xs = dblP(7, 0)
                        objLine.Ys = dblP(7, 1)
                        objLine.Xe = dblP(7, 0) - dblP(7, 1)
                        objLine.Ye = 0
                        objLine.Restraint(0) = EntitiesCI.Restraints.Fixed

                        colToothEntities.Add(New LineCI)
                        objLine = colToothEntities.Item(colToothEntities.Count)
                        objLine.Xs = dblP(7, 0) - dblP(7, 1)
                        objLine.Ys = 0
                        objLine.Xe = dblP(3, 0)
                        objLine.Ye = dblP(3, 1)
                        objLine.Restraint(0) = EntitiesCI.Restraints.Fixed
                    Else
                        ' The closing arc for DXF starts at point 3. It ends at point 7 turned
                        ' by -360 / N degrees.
                        Dim dblX As Double = dblP(7, 0), dblY As Double = dblP(7, 1)
                        RotatePointDBL(dblX, dblY, 0, 0, (-360 / intNumberOfTeeth))
                        colToothEntities.Add(New ArcByCSECI)
                        objArc = colToothEntities.Item(colToothEntities.Count)
                        objArc.Xs = dblP(3, 0)
                        objArc.Ys = dblP(3, 1)
                        objArc.Xe = dblX
                        objArc.Ye = dblY
                        objArc.Xc = 0
                        objArc.Yc = 0
                        objArc.Direction = 1
                    End If

                End If

            End If
            ' The caller gets the collection in the order the entities were added. The partner
            ' offsets set above are counted back through that order, so inserting or reordering
            ' entities shifts what they refer to.
            Return colToothEntities
        End Get
        Set(value As Collection)
            m_colToothEntities = value
        End Set

    End Property

#End Region

#End Region

#End Region

End Class
