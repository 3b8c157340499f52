' Builds sketch entity collections for a toothed belt pulley: a closed side profile whose shape
' depends on the flange style, and a tooth outline made of a spline plus an arc. Each property
' getter starts a new Visual Basic Collection. It appends LineCI, ArcByCSECI or SplineCI objects
' in path order, then fetches the item it just added to set its coordinates, restraints and named
' dimensions. The getters read the class's dimension fields, Flange_Creation and Belt_Pitch on
' every access, so those must be set before the collections are read. In the profiles, the
' positive-X side is laid out first and then mirrored to negative X, and the loop closes with a
' line along Y = 0.
Option Strict Off
Option Explicit On
Imports System.Math

Partial Public Class GearBelt
    Inherits HubBore

    ''' <summary>
    ''' Hidden from property grids by Browsable(False). The getter lays out a closed outline with X
    ''' along the pulley width, centred on X = 0, and Y as a radius, which is why each diameter
    ''' field is halved. It builds a new collection from the current fields on every read. With a
    ''' Standard_Flange pulley, for example, it walks up the right face, over the flange, across the
    ''' teeth, then down the mirrored left side and back along the axis.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Property colRevolveGearBelt() As Collection
        Get
            Dim dblBounds As Double = Inch
            ' Point table: the first index is the point number and the second is 0 for X (axial)
            ' or 1 for Y (radius). The segments below read their end points from this table, and
            ' the mirrored side negates only column 0.
            Dim dblRevolveCL(,) As Double
            Dim objLine As New LineCI
            Dim objArc As New ArcByCSECI
            ' Visual Basic Collections are 1-based, so Item(colWorking.Count) is always the entity
            ' appended on the line before it. The order of entities matters, because the
            ' DimensionPartner values below match how many entities back the referenced entity
            ' sits.
            Dim colWorking As New Collection

            ' The branches are chosen by Flange_Creation; a value that matches none of them leaves
            ' colWorking empty.
            If Flange_Creation = FlangeCreation.Standard_Flange Then
                ' Rows 1 to 9 hold the right-hand points; row 0 is allocated but not assigned in
                ' this branch.
                ReDim dblRevolveCL(9, 1)
                'Belt
                dblRevolveCL(1, 0) = dblPulleyWidth / 2
                ' Points 1 and 2 form the outer right face, running from the axis up to the flange
                ' inner radius.
                dblRevolveCL(1, 1) = 0
                dblRevolveCL(2, 0) = dblPulleyWidth / 2
                dblRevolveCL(2, 1) = dblFlangeID / 2
                'Flange
                dblRevolveCL(3, 0) = dblPulleyWidth / 2 - dblFlangeInset
                ' Point 3 steps inward by dblFlangeInset at the same radius. With dblPulleyWidth
                ' 1.0, dblFlangeInset 0.06 and dblFlangeID 1.2, points 1, 2 and 3 are (0.5, 0),
                ' (0.5, 0.6) and (0.44, 0.6).
                dblRevolveCL(3, 1) = dblFlangeID / 2
                dblRevolveCL(4, 0) = dblPulleyWidth / 2 - dblFlangeInset
                dblRevolveCL(4, 1) = dblFlangeDiaAtOutsideBend / 2
                ' The X values of points 5 and 6 are taken directly from the tip-position fields
                ' rather than from half the width, while their Y values are halved diameters like
                ' the others.
                dblRevolveCL(5, 0) = dblFlangeTipAtOutside
                dblRevolveCL(5, 1) = dblFlangeTipDiaAtOutside / 2
                dblRevolveCL(6, 0) = dblFlangeTipAtOD
                dblRevolveCL(6, 1) = dblFlangeOD / 2

                'Belt
                dblRevolveCL(7, 0) = dblToothWidth / 2
                ' Points 7 and 8 sit at the tooth half-width, at the pitch radius and the blank
                ' radius. Point 9 is used only for its Y, which equals point 8's Y.
                dblRevolveCL(7, 1) = dblPitchDiameter / 2
                dblRevolveCL(8, 0) = dblToothWidth / 2
                dblRevolveCL(8, 1) = dblBlankOD / 2
                dblRevolveCL(9, 0) = 0
                dblRevolveCL(9, 1) = dblBlankOD / 2

                ' First entity: the right face. It has a Vertical restraint and a horizontal
                ' dimension named GearBeltSide1. DimX and DimY come from the segment's own
                ' coordinates: with the numbers above they are 0.5 * 2 = 1.0 and 0.6 / 2 = 0.3.
                colWorking.Add(New LineCI)
                ' The assignment from Item returns Object; it converts to LineCI without CType
                ' only because Option Strict is Off.
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = dblRevolveCL(1, 0) : objLine.Ys = dblRevolveCL(1, 1)
                objLine.Xe = dblRevolveCL(2, 0) : objLine.Ye = dblRevolveCL(2, 1)
                objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Horizontal
                objLine.DimensionPartner(0) = 0
                objLine.DimensionName(0) = "GearBeltSide1"
                objLine.DimX(0) = objLine.Xs * 2
                objLine.DimY(0) = objLine.Ye / 2

                ' Second entity: a horizontal step along the flange inner radius from the face to
                ' the inset. It carries a restraint but no dimension.
                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = dblRevolveCL(2, 0) : objLine.Ys = dblRevolveCL(2, 1)
                objLine.Xe = dblRevolveCL(3, 0) : objLine.Ye = dblRevolveCL(3, 1)
                objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal


                ' Third entity: a vertical rise up the flange's outer face to the bend. Index 0
                ' holds the horizontal width dimension and index 1 holds a vertical free-length
                ' dimension.
                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = dblRevolveCL(3, 0) : objLine.Ys = dblRevolveCL(3, 1)
                objLine.Xe = dblRevolveCL(4, 0) : objLine.Ye = dblRevolveCL(4, 1)
                objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Horizontal
                objLine.DimensionPartner(0) = 0
                objLine.DimensionName(0) = "GearBeltFlange1OutsideWidth"
                objLine.DimX(0) = objLine.Xs * 2
                objLine.DimY(0) = objLine.Ye / 2
                objLine.DimensionOrient(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                objLine.DimensionName(1) = "GearBeltFlange1OutsideLength"
                objLine.DimX(1) = objLine.Xs * 4
                objLine.DimY(1) = (objLine.Ys + objLine.Ye) / 2

                ' Fourth entity: the slanted run from the bend to the outside tip. Its two
                ' free-length dimensions, one horizontal and one vertical, set its axial and
                ' radial extents.
                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = dblRevolveCL(4, 0) : objLine.Ys = dblRevolveCL(4, 1)
                objLine.Xe = dblRevolveCL(5, 0) : objLine.Ye = dblRevolveCL(5, 1)
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                objLine.DimensionName(0) = "GearBeltFlange1X"
                objLine.DimX(0) = objLine.Ye * 2
                objLine.DimY(0) = (objLine.Xe + objLine.Xs) / 2
                objLine.DimensionOrient(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                objLine.DimensionName(1) = "GearBeltFlange1Y"
                objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                objLine.DimY(1) = objLine.Xs * 4

                ' Fifth entity: from the tip to the flange OD. Partner 1 points to the entity just
                ' before it, the slanted run, for the Perpendicular relation.
                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = dblRevolveCL(5, 0) : objLine.Ys = dblRevolveCL(5, 1)
                objLine.Xe = dblRevolveCL(6, 0) : objLine.Ye = dblRevolveCL(6, 1)
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Perpendicular
                objLine.DimensionPartner(0) = 1

                ' Sixth entity: from the flange OD back down to the tooth edge at the pitch
                ' radius.
                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = dblRevolveCL(6, 0) : objLine.Ys = dblRevolveCL(6, 1)
                objLine.Xe = dblRevolveCL(7, 0) : objLine.Ye = dblRevolveCL(7, 1)
                'HTD Or pitch GT2 Or GT3 Or higher.
                If Belt_Pitch <> BeltPitch.MXL_Pitch_0_080in And Belt_Pitch <> BeltPitch.XXL_Pitch_0_0816in Then
                    ' Except for MXL and XXL pitch, this entity is kept parallel to the fourth
                    ' entity, which is two back.
                    objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Parallel
                    objLine.DimensionPartner(0) = 2
                End If
                'All belt types
                objLine.DimensionOrient(1) = EntitiesCI.DimensionOrient.FreeLengthAngle
                objLine.DimensionPartner(1) = 2
                objLine.DimensionName(1) = "GearBeltFlangeThickness"
                objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                objLine.DimY(1) = objLine.Xs * 4

                ' Seventh entity: a vertical line at the tooth half-width between the pitch radius
                ' and the blank radius. Index 0 dimensions the tooth width; index 1 is the
                ' vertical GearBeltFlangeInside length paired with the entity two back.
                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = dblRevolveCL(7, 0) : objLine.Ys = dblRevolveCL(7, 1)
                objLine.Xe = dblRevolveCL(8, 0) : objLine.Ye = dblRevolveCL(8, 1)
                objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Horizontal
                objLine.DimensionPartner(0) = 0
                objLine.DimensionName(0) = "GearBeltToothWidth1"
                objLine.DimX(0) = objLine.Xs * 2
                objLine.DimY(0) = objLine.Ye / 2
                objLine.DimensionOrient(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                objLine.DimensionPartner(1) = 2
                objLine.DimensionName(1) = "GearBeltFlangeInside"
                objLine.DimX(1) = (objLine.Ys + objLine.Ye) / 2
                objLine.DimY(1) = objLine.Xs * 4

                ' Eighth entity: the top line at the blank radius, from +tooth half-width to
                ' −tooth half-width. Its end Y comes from row 9, which has the same value as row
                ' 8. Partner −1 distinguishes this GearBeltOutsideDiameter dimension from the
                ' partner-0 dimensions used elsewhere.
                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = dblRevolveCL(8, 0) : objLine.Ys = dblRevolveCL(8, 1)
                objLine.Xe = -dblRevolveCL(8, 0) : objLine.Ye = dblRevolveCL(9, 1)
                objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Vertical
                objLine.DimensionPartner(0) = -1
                objLine.DimensionName(0) = "GearBeltOutsideDiameter"
                objLine.DimX(0) = objLine.Xs * 2
                objLine.DimY(0) = objLine.Ye / 2

                ' The mirrored side starts here: points 8 down to 1 are revisited with X negated.
                ' This ninth entity mirrors the seventh; partner 2 counts back to it, so the two
                ' tooth-edge lines stay equal.
                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = -dblRevolveCL(8, 0) : objLine.Ys = dblRevolveCL(9, 1)
                objLine.Xe = -dblRevolveCL(7, 0) : objLine.Ye = dblRevolveCL(7, 1)
                objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Horizontal
                objLine.DimensionPartner(0) = 0
                objLine.DimensionName(0) = "GearBeltToothWidth2"
                objLine.DimX(0) = objLine.Xs * 2
                objLine.DimY(0) = objLine.Ye / 2
                objLine.DimensionOrient(1) = EntitiesCI.DimensionOrient.Equal
                objLine.DimensionPartner(1) = 2

                ' Tenth entity, mirroring the sixth: 2 * 2 = 4 entities back is entity 10 − 4 = 6.
                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = -dblRevolveCL(7, 0) : objLine.Ys = dblRevolveCL(7, 1)
                objLine.Xe = -dblRevolveCL(6, 0) : objLine.Ye = dblRevolveCL(6, 1)
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Equal
                objLine.DimensionPartner(0) = 2 * 2

                ' Eleventh entity, mirroring the fifth: 3 * 2 = 6 back gives 11 − 6 = 5.
                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = -dblRevolveCL(6, 0) : objLine.Ys = dblRevolveCL(6, 1)
                objLine.Xe = -dblRevolveCL(5, 0) : objLine.Ye = dblRevolveCL(5, 1)
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Equal
                objLine.DimensionPartner(0) = 3 * 2
                'HTD Or pitch GT2 Or GT3 Or higher.
                If Belt_Pitch <> BeltPitch.MXL_Pitch_0_080in And Belt_Pitch <> BeltPitch.XXL_Pitch_0_0816in Then
                    ' Same pitch rule as the fifth entity: Perpendicular to the entity just before
                    ' it, except for MXL and XXL pitch.
                    objLine.DimensionOrient(1) = EntitiesCI.DimensionOrient.Perpendicular
                    objLine.DimensionPartner(1) = 1
                End If

                ' Twelfth entity, mirroring the fourth. It gets no Equal relation. It can be
                ' parallel to the tenth entity, two back, except for MXL and XXL pitch, and it has
                ' its own horizontal free length, GearBeltFlange2X.
                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = -dblRevolveCL(5, 0) : objLine.Ys = dblRevolveCL(5, 1)
                objLine.Xe = -dblRevolveCL(4, 0) : objLine.Ye = dblRevolveCL(4, 1)
                'HTD Or pitch GT2 Or GT3 Or higher.
                If Belt_Pitch <> BeltPitch.MXL_Pitch_0_080in And Belt_Pitch <> BeltPitch.XXL_Pitch_0_0816in Then
                    objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Parallel
                    objLine.DimensionPartner(0) = 2
                End If
                objLine.DimensionOrient(1) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                objLine.DimensionName(1) = "GearBeltFlange2X"
                objLine.DimX(1) = objLine.Ye * 2
                objLine.DimY(1) = (objLine.Xe + objLine.Xs) / 2
                ' Thirteenth entity, mirroring the third: its index 1 Equal partner, 5 * 2 = 10
                ' back, is entity 3.
                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = -dblRevolveCL(4, 0) : objLine.Ys = dblRevolveCL(4, 1)
                objLine.Xe = -dblRevolveCL(3, 0) : objLine.Ye = dblRevolveCL(3, 1)
                objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Horizontal
                objLine.DimensionPartner(0) = 0
                objLine.DimensionPartner(0) = 0
                objLine.DimensionName(0) = "GearBeltFlange2OutsideWidth"
                objLine.DimX(0) = objLine.Xs * 2
                objLine.DimY(0) = objLine.Ye / 2
                objLine.DimensionOrient(1) = EntitiesCI.DimensionOrient.Equal
                objLine.DimensionPartner(1) = 5 * 2

                ' Fourteenth entity, mirroring the second: 6 * 2 = 12 back is entity 2.
                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = -dblRevolveCL(3, 0) : objLine.Ys = dblRevolveCL(3, 1)
                objLine.Xe = -dblRevolveCL(2, 0) : objLine.Ye = dblRevolveCL(2, 1)
                objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Equal
                objLine.DimensionPartner(0) = 6 * 2

                ' Fifteenth entity: the left face down to the axis, which mirrors the first entity
                ' with a restraint only.
                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = -dblRevolveCL(2, 0) : objLine.Ys = dblRevolveCL(2, 1)
                objLine.Xe = -dblRevolveCL(1, 0) : objLine.Ye = dblRevolveCL(1, 1)
                objLine.Restraint(0) = EntitiesCI.Restraints.Vertical


                ' Closing line along Y = 0 from the left face to the start of the first entity.
                ' Its second restraint, Fixed, is the only Fixed restraint in this branch.
                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = -dblRevolveCL(1, 0) : objLine.Ys = dblRevolveCL(1, 1)
                objLine.Xe = dblRevolveCL(1, 0) : objLine.Ye = dblRevolveCL(1, 1)
                objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                objLine.Restraint(1) = EntitiesCI.Restraints.Fixed


            ElseIf Flange_Creation = FlangeCreation.No_Flange Then
                ' With no flange, the profile is a rectangle. For width 1.0 and blank OD 2.0 it
                ' runs (0.5, 0) → (0.5, 1) → (−0.5, 1) → (−0.5, 0) → back to (0.5, 0).
                ReDim dblRevolveCL(3, 1)
                dblRevolveCL(0, 0) = 0
                dblRevolveCL(0, 1) = 0
                dblRevolveCL(1, 0) = dblPulleyWidth / 2
                dblRevolveCL(1, 1) = 0
                dblRevolveCL(2, 0) = dblPulleyWidth / 2
                dblRevolveCL(2, 1) = dblBlankOD / 2
                dblRevolveCL(3, 0) = 0
                dblRevolveCL(3, 1) = 0

                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = dblRevolveCL(1, 0) : objLine.Ys = dblRevolveCL(1, 1)
                objLine.Xe = dblRevolveCL(2, 0) : objLine.Ye = dblRevolveCL(2, 1)
                objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Horizontal
                objLine.DimensionPartner(0) = 0
                objLine.DimensionName(0) = "GearBeltSide1"
                objLine.DimX(0) = objLine.Xs * 2
                objLine.DimY(0) = objLine.Ye / 2

                ' The top line uses the same Vertical, partner −1 GearBeltOutsideDiameter setup as
                ' the flanged top line.
                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = dblRevolveCL(2, 0) : objLine.Ys = dblRevolveCL(2, 1)
                objLine.Xe = -dblRevolveCL(2, 0) : objLine.Ye = dblRevolveCL(2, 1)
                objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Vertical
                objLine.DimensionPartner(0) = -1
                objLine.DimensionName(0) = "GearBeltOutsideDiameter"
                objLine.DimX(0) = objLine.Xs * 2
                objLine.DimY(0) = objLine.Ye / 2

                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = -dblRevolveCL(2, 0) : objLine.Ys = dblRevolveCL(2, 1)
                objLine.Xe = -dblRevolveCL(1, 0) : objLine.Ye = dblRevolveCL(1, 1)
                ' The left face is dimensioned separately as GearBeltSide2 instead of being made
                ' equal to the right face.
                objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Horizontal
                objLine.DimensionPartner(0) = 0
                objLine.DimensionName(0) = "GearBeltSide2"
                objLine.DimX(0) = objLine.Xs * 2
                objLine.DimY(0) = objLine.Ye / 2

                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = -dblRevolveCL(1, 0) : objLine.Ys = dblRevolveCL(1, 1)
                objLine.Xe = dblRevolveCL(1, 0) : objLine.Ye = dblRevolveCL(1, 1)
                ' Closes the rectangle along the axis; as in the other branches, the axis line is
                ' the one that gets Fixed.
                objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                objLine.Restraint(1) = EntitiesCI.Restraints.Fixed


            ElseIf Flange_Creation = FlangeCreation.Cast_Flange Or Flange_Creation = FlangeCreation.Single_Cast_Flange Then
                ' This branch handles both Cast_Flange and Single_Cast_Flange; the right-hand
                ' flange is shared and the branches split further down. The fillet size is one
                ' fifth of the flange thickness and is used as the corner arc's radius offset.
                Dim dblFilletDia As Double
                dblFilletDia = dblFlangeThickness / 5
                ReDim dblRevolveCL(6, 1)

                dblRevolveCL(1, 0) = dblPulleyWidth / 2
                dblRevolveCL(1, 1) = 0
                dblRevolveCL(2, 0) = dblPulleyWidth / 2
                dblRevolveCL(2, 1) = dblFlangeOD / 2
                ' With width 1.0, thickness 0.25 and flange OD 2.0, the fillet is 0.05. Point 3 is
                ' (0.3, 1.0), point 4 is (0.25, 0.95) and point 5 is (0.25, blank radius).
                dblRevolveCL(3, 0) = dblPulleyWidth / 2 - dblFlangeThickness + dblFilletDia
                dblRevolveCL(3, 1) = dblFlangeOD / 2
                dblRevolveCL(4, 0) = dblPulleyWidth / 2 - dblFlangeThickness
                dblRevolveCL(4, 1) = dblFlangeOD / 2 - dblFilletDia
                dblRevolveCL(5, 0) = dblPulleyWidth / 2 - dblFlangeThickness
                dblRevolveCL(5, 1) = dblBlankOD / 2


                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = dblRevolveCL(1, 0) : objLine.Ys = dblRevolveCL(1, 1)
                objLine.Xe = dblRevolveCL(2, 0) : objLine.Ye = dblRevolveCL(2, 1)
                objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Horizontal
                objLine.DimensionPartner(0) = 0
                objLine.DimensionName(0) = "GearBeltSide1"
                objLine.DimX(0) = objLine.Xs * 2
                objLine.DimY(0) = objLine.Ye / 2

                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = dblRevolveCL(2, 0) : objLine.Ys = dblRevolveCL(2, 1)
                objLine.Xe = dblRevolveCL(3, 0) : objLine.Ye = dblRevolveCL(3, 1)
                objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal

                ' The arc runs from point 3 to point 4 about the centre (X of point 3, Y of point
                ' 4). Both ends are one fillet away from that centre, so with the numbers above
                ' the centre is (0.3, 0.95) and the radius is 0.05, a quarter-round corner.
                ' Partner 1 makes the arc tangent to the horizontal line just before it.
                colWorking.Add(New ArcByCSECI)
                objArc = CType(colWorking.Item(colWorking.Count), ArcByCSECI)
                objArc.Xs = dblRevolveCL(3, 0) : objArc.Ys = dblRevolveCL(3, 1)
                objArc.Xe = dblRevolveCL(4, 0) : objArc.Ye = dblRevolveCL(4, 1)
                ' The centre mixes one coordinate from each end point; swapping them would put the
                ' centre outside the corner.
                objArc.Xc = dblRevolveCL(3, 0) : objArc.Yc = dblRevolveCL(4, 1)
                objArc.Direction = 1
                objArc.DimensionOrient(0) = EntitiesCI.DimensionOrient.Tangent
                objArc.DimensionPartner(0) = 1
                objArc.DimensionOrient(1) = EntitiesCI.DimensionOrient.Diameter
                objArc.DimensionName(1) = "GearBeltFilletDiameter"

                ' The flange's inner face, from the fillet end down to the blank radius. It
                ' carries three dimensions, at indices 0 to 2, and is tangent to the arc just
                ' before it.
                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = dblRevolveCL(4, 0) : objLine.Ys = dblRevolveCL(4, 1)
                objLine.Xe = dblRevolveCL(5, 0) : objLine.Ye = dblRevolveCL(5, 1)
                objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Horizontal
                objLine.DimensionPartner(0) = 0
                objLine.DimensionName(0) = "GearBeltToothWidth1"
                objLine.DimX(0) = objLine.Xs * 2
                objLine.DimY(0) = objLine.Ye / 2
                objLine.DimensionOrient(1) = EntitiesCI.DimensionOrient.Tangent
                objLine.DimensionPartner(1) = 1
                objLine.DimensionOrient(2) = EntitiesCI.DimensionOrient.FreeLengthVertical
                objLine.DimensionName(2) = "GearBeltFlangeInside"
                objLine.DimX(2) = objLine.Xs * 2
                objLine.DimY(2) = objLine.Ye / 2

                ' Cast_Flange mirrors the flange and fillet onto the left side.
                ' Single_Cast_Flange, in the Else branch, runs straight across the blank radius to
                ' the left face, leaving one flange.
                If Flange_Creation = FlangeCreation.Cast_Flange Then
                    colWorking.Add(New LineCI)
                    objLine = colWorking.Item(colWorking.Count)
                    objLine.Xs = dblRevolveCL(5, 0) : objLine.Ys = dblRevolveCL(5, 1)
                    objLine.Xe = -dblRevolveCL(5, 0) : objLine.Ye = dblRevolveCL(5, 1)
                    objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                    objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Vertical
                    objLine.DimensionPartner(0) = -1
                    objLine.DimensionName(0) = "GearBeltOutsideDiameter"
                    objLine.DimX(0) = objLine.Xs * 2
                    objLine.DimY(0) = objLine.Ye / 2

                    colWorking.Add(New LineCI)
                    objLine = colWorking.Item(colWorking.Count)
                    objLine.Xs = -dblRevolveCL(5, 0) : objLine.Ys = dblRevolveCL(5, 1)
                    objLine.Xe = -dblRevolveCL(4, 0) : objLine.Ye = dblRevolveCL(4, 1)
                    objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                    objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Horizontal
                    objLine.DimensionPartner(0) = 0
                    objLine.DimensionName(0) = "GearBeltToothWidth2"
                    objLine.DimX(0) = objLine.Xs * 2
                    objLine.DimY(0) = objLine.Ye / 2

                    ' Mirrored fillet arc, the seventh entity: Equal partner 2 * 2 = 4 back is the
                    ' third entity, the right fillet. Partner 1 makes it tangent to the line
                    ' before it.
                    colWorking.Add(New ArcByCSECI)
                    objArc = CType(colWorking.Item(colWorking.Count), ArcByCSECI)
                    objArc.Xs = -dblRevolveCL(4, 0) : objArc.Ys = dblRevolveCL(4, 1)
                    objArc.Xe = -dblRevolveCL(3, 0) : objArc.Ye = dblRevolveCL(3, 1)
                    objArc.Xc = -dblRevolveCL(3, 0) : objArc.Yc = dblRevolveCL(4, 1)
                    objArc.Direction = 1
                    objArc.DimensionOrient(0) = EntitiesCI.DimensionOrient.Equal
                    objArc.DimensionPartner(0) = 2 * 2
                    objArc.DimensionOrient(1) = EntitiesCI.DimensionOrient.Tangent
                    objArc.DimensionPartner(1) = 1

                    ' Partner 3 * 2 = 6 back from this eighth entity is the second one, so the two
                    ' flange OD lines are colinear. It is also tangent to the arc just before it.
                    colWorking.Add(New LineCI)
                    objLine = colWorking.Item(colWorking.Count)
                    objLine.Xs = -dblRevolveCL(3, 0) : objLine.Ys = dblRevolveCL(3, 1)
                    objLine.Xe = -dblRevolveCL(2, 0) : objLine.Ye = dblRevolveCL(2, 1)
                    objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                    objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Colinear
                    objLine.DimensionPartner(0) = 3 * 2
                    objLine.DimensionOrient(1) = EntitiesCI.DimensionOrient.Tangent
                    objLine.DimensionPartner(1) = 1


                    colWorking.Add(New LineCI)
                    objLine = colWorking.Item(colWorking.Count)
                    objLine.Xs = -dblRevolveCL(2, 0) : objLine.Ys = dblRevolveCL(2, 1)
                    objLine.Xe = -dblRevolveCL(1, 0) : objLine.Ye = dblRevolveCL(1, 1)
                    objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                    objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Horizontal
                    objLine.DimensionPartner(0) = 0
                    objLine.DimensionName(0) = "GearBeltSide2"
                    objLine.DimX(0) = objLine.Xs * 2
                    objLine.DimY(0) = objLine.Ye / 2

                Else
                    ' Single flange: the top line spans from the flange's inner face at X of point
                    ' 5 to −width/2 at the blank radius, so the left end has no flange.
                    colWorking.Add(New LineCI)
                    objLine = colWorking.Item(colWorking.Count)
                    objLine.Xs = dblRevolveCL(5, 0) : objLine.Ys = dblRevolveCL(5, 1)
                    objLine.Xe = -dblRevolveCL(1, 0) : objLine.Ye = dblRevolveCL(5, 1)
                    objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                    objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Vertical
                    objLine.DimensionPartner(0) = -1
                    objLine.DimensionName(0) = "GearBeltOutsideDiameter"
                    objLine.DimX(0) = objLine.Xs * 2
                    objLine.DimY(0) = objLine.Ye / 2

                    colWorking.Add(New LineCI)
                    objLine = colWorking.Item(colWorking.Count)
                    ' Left face from the blank radius down to the axis, using point 5's Y and
                    ' point 1's negated X.
                    objLine.Xs = -dblRevolveCL(1, 0) : objLine.Ys = dblRevolveCL(5, 1)
                    objLine.Xe = -dblRevolveCL(1, 0) : objLine.Ye = dblRevolveCL(1, 1)
                    objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                    objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Horizontal
                    objLine.DimensionPartner(0) = 0
                    objLine.DimensionName(0) = "GearBeltSide2"
                    objLine.DimX(0) = objLine.Xs * 2
                    objLine.DimY(0) = objLine.Ye / 2
                End If

                ' Shared closing axis line for both cast variants; it returns to the start of the
                ' first entity and is Fixed.
                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = -dblRevolveCL(1, 0) : objLine.Ys = dblRevolveCL(1, 1)
                objLine.Xe = dblRevolveCL(1, 0) : objLine.Ye = dblRevolveCL(1, 1)
                objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                objLine.Restraint(1) = EntitiesCI.Restraints.Fixed

            ElseIf Flange_Creation = FlangeCreation.Single_Cast_Flange Then
                Dim dblFilletDia As Double
                dblFilletDia = dblFlangeThickness / 5
                ReDim dblRevolveCL(6, 1)

                dblRevolveCL(0, 0) = 0
                dblRevolveCL(0, 1) = dblBore(Me)
                dblRevolveCL(1, 0) = dblPulleyWidth / 2
                dblRevolveCL(1, 1) = 0
                dblRevolveCL(2, 0) = dblPulleyWidth / 2
                dblRevolveCL(2, 1) = dblFlangeOD / 2
                dblRevolveCL(3, 0) = dblPulleyWidth / 2 - dblFlangeThickness + dblFilletDia
                dblRevolveCL(3, 1) = dblFlangeOD / 2
                dblRevolveCL(4, 0) = dblPulleyWidth / 2 - dblFlangeThickness
                dblRevolveCL(4, 1) = (dblFlangeOD - dblFilletDia) / 2
                dblRevolveCL(5, 0) = dblPulleyWidth / 2 - dblFlangeThickness
                dblRevolveCL(5, 1) = dblBlankOD / 2
                dblRevolveCL(6, 0) = 0
                dblRevolveCL(6, 1) = dblBlankOD / 2


                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = dblRevolveCL(1, 0) : objLine.Ys = dblRevolveCL(1, 1)
                objLine.Xe = dblRevolveCL(2, 0) : objLine.Ye = dblRevolveCL(2, 1)
                objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Horizontal
                objLine.DimensionPartner(0) = 0

                colWorking.Add(New LineCI)
                objLine = colWorking.Item(colWorking.Count)
                objLine.Xs = dblRevolveCL(2, 0) : objLine.Ys = dblRevolveCL(2, 1)
                objLine.Xe = dblRevolveCL(3, 0) : objLine.Ye = dblRevolveCL(3, 1)
                objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Vertical
                objLine.DimensionPartner(0) = 0
            End If

            ' When Flange_Creation matched no branch, this returns an empty collection.
            Return colWorking
        End Get
        Set(ByVal value As Collection)
            ' Only stores the assigned collection; the getter above returns a newly built
            ' collection rather than this stored one.
            m_colRevolveEntities = value
        End Set
    End Property

    ''' <summary>
    ''' Returns two entities: a spline through the points from the default indexed property, and an
    ''' arc centred on the origin that joins the first point to its reflection across the X axis.
    ''' </summary>
    ReadOnly Property colToothEntitiesBySpline(ByVal blnForDXF As Boolean) As Collection
        Get
            Dim objLine As New LineCI
            Dim objArc As New ArcByCSECI
            Dim colWorking As New Collection
            Dim objSpline As SplineCI
            Dim dblPoints() As Double

            ' The spline takes its points from this object's default indexed property with both
            ' flags False. It is marked 2D and not construction geometry.
            colWorking.Add(New SplineCI)
            objSpline = CType(colWorking.Item(colWorking.Count), SplineCI)
            objSpline.DB = Me(False, False)
            objSpline.Construction = False
            objSpline.Is2d = True
            ' The Constrain_Involute_Sketch option chooses between a Fixed spline and one with no
            ' restraint.
            If Default1.objOptions.Constrain_Involute_Sketch Then
                objSpline.Restraint(0) = EntitiesCI.Restraints.Fixed
            Else
                objSpline.Restraint(0) = EntitiesCI.Restraints.None
            End If

            colWorking.Add(New ArcByCSECI)
            objArc = CType(colWorking.Item(colWorking.Count), ArcByCSECI)
            ' The default property is read again; element 0 and element 1 are taken as the X and Y
            ' of the first point.
            dblPoints = Me(False, False)
            ' The ends are that point and its mirror across the X axis, so both lie the same
            ' distance from the origin centre. For (3, 0.4), the arc runs from (3, −0.4) to (3,
            ' 0.4) with radius √9.16 ≈ 3.03.
            objArc.Xs = dblPoints(0) : objArc.Ys = -dblPoints(1)
            objArc.Xe = dblPoints(0) : objArc.Ye = dblPoints(1)
            objArc.Xc = 0 : objArc.Yc = 0
            ' Direction is −1 when the start lies above the X axis, that is when element 1 is
            ' negative, and 1 otherwise, including when it is zero.
            If objArc.Ys > 0 Then
                objArc.Direction = -1
            Else
                objArc.Direction = 1
            End If
            ' Marked Concentric with partner 0.
            objArc.DimensionOrient(0) = EntitiesCI.DimensionOrient.Concentric
            objArc.DimensionPartner(0) = 0

            Return colWorking
        End Get
    End Property
End Class
