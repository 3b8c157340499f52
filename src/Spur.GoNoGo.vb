' Builds the sketch geometry and feature settings a CAD program needs to model go/no-go gages for
' a spur gear, plus rack-plate sketches and inspection values for a property grid. PartCADGoNoGo
' is the entry point. It reads gage sizes from GetGageDimensionsEXT_CS8_61, pulls the revolve
' profile, relief cut and other sketch collections from the properties below, and attaches them
' all to one PartFeaturesALL. The gage variant held in DefaultGTX.enmGoNoGo steers the table
' widths, the profile shape and the relief type, so it must be set before any of these properties
' are read. The two NonSerialized collection fields are emptied by the revolve getters and filled
' only through the property setters.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Math
Imports System.Runtime.Serialization.Formatters.Binary

Imports GearTrax.ExtensionsCS8_61
Imports GearTrax.ExtensionsGenericCS8_61
Imports GearTrax.OrderedPropertyGrid

Partial Public Class Spur
    Inherits Materials

#Region "Drawing Variables"
    ''' <summary>
    ''' Holds a collection assigned through the colFaceRevolveEntities setter. Both revolve getters
    ''' empty it before building, and each returns a new collection rather than this one.
    ''' NonSerialized keeps it out of binary serialization of the class.
    ''' </summary>
    <NonSerialized()> Dim m_colRevolveEntities As Collection
    ''' <summary>
    ''' Written only by the colRackBaseEntities setter; that property's getter builds its collection
    ''' fresh without reading this field.
    ''' </summary>
    <NonSerialized()> Dim m_colRackBaseEntities As Collection
#End Region

#Region "Spur Drawing"
#Region "GoNoGO"

    ''' <summary>
    ''' Assembles one complete gage part. A 360-degree revolve forms the ring body, a symmetric
    ''' extrusion adds one tooth, a circular pattern repeats that tooth, and a cut removes relief
    ''' material. Units are fixed to Inch and the part is named after the current gage variant. Each
    ''' sketch collection is rebuilt by its property when read, so the result reflects the gear's
    ''' values at the moment this getter runs.
    ''' </summary>
    Public ReadOnly Property PartCADGoNoGo(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            Dim sngDegrees As Single = 360
            Dim partFeatures As New PartFeaturesALL
            partFeatures.Units = Inch
            partFeatures.PartName = DefaultGTX.enmGoNoGo.ToString()
            'Get Gage Dimensions from Gear Tables
            Dim dblA, dblB, dblD, dblR, dblW As Double
            ' Fills the five gage sizes by reference from the size table; only W is used in this
            ' getter, for the tooth extrusion depth. colRevolveEntitiesGoNoGo repeats the call to
            ' get A, B and W for the profile.
            GetGageDimensionsEXT_CS8_61(dblA, dblB, dblD, dblR, dblW)
            Dim lineAxis As New LineCI

            'Revolve base
            partFeatures.SketchRevolveBase.Name = DefaultGTX.enmGoNoGo.ToString()
            partFeatures.SketchRevolveBase.SketchCI.Entities = colRevolveEntitiesGoNoGo
            ' The axis runs from (0,0) to (1,0), so the revolve spins the profile about the sketch
            ' X axis and the profile's Y values are distances from that axis.
            lineAxis.Xs = 0
            lineAxis.Ys = 0
            lineAxis.Xe = 1
            lineAxis.Ye = 0
            lineAxis.Restraint(0) = EntitiesCI.Restraints.Fixed
            lineAxis.Construction = True
            partFeatures.SketchRevolveBase.Axis = lineAxis
            partFeatures.SketchRevolveBase.Degrees = sngDegrees
            partFeatures.SketchRevolveBase.IsCut = False
            ' The body profile is sketched on the Right plane, while the tooth, pattern, auxiliary
            ' and relief sketches all use the Front plane.
            partFeatures.SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right

            'Tooth extrusion
            partFeatures.SketchExtrudeTooth.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            ' Depth1 and Depth2 each take half the ring thickness, so the tooth extrudes W/2 to
            ' each side and spans the full width W. For W = 3/8 inch, each side gets 3/16 inch.
            partFeatures.SketchExtrudeTooth.Depth1 = dblW / 2
            partFeatures.SketchExtrudeTooth.Depth2 = dblW / 2
            partFeatures.SketchExtrudeTooth.IsCut = False
            partFeatures.SketchExtrudeTooth.intSideSE = 1
            ' Sketch and feature names carry strName as a suffix, which ties each of them to this
            ' gear.
            partFeatures.SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName
            Dim dblToothOffset As Double
            ' colToothEntities receives dblToothOffset and supplies the single tooth outline that
            ' the pattern below copies around the gear.
            partFeatures.SketchExtrudeTooth.SketchCI.Entities = colToothEntities(dblToothOffset)
            partFeatures.SketchExtrudeTooth.SketchCI.SketchName = "SketchTooth" & strName
            partFeatures.SketchExtrudeTooth.Name = "ToothExtrudeBoss" & strName

            'Circular pattern of teeth
            partFeatures.Pattern.Name = "Pattern" & strName
            ' One pattern step equals one tooth spacing in radians. With 24 teeth the increment is
            ' 2π/24 ≈ 0.2618 rad (15 degrees), applied at the pitch radius. CShort raises an
            ' overflow exception if intTeethToPattern exceeds the Short range.
            partFeatures.Pattern.RepeatIncrement = 2 * PI / intNumberOfTeeth
            partFeatures.Pattern.dblPatternRadius = dblPitchDiameter / 2
            partFeatures.Pattern.PatternType = EntitiesCI.PatternType.Circular
            partFeatures.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
            partFeatures.Pattern.TeethToPattern = CShort(intTeethToPattern)
            ' The sector count is zero in this pattern; the sector tooth count feeds the relief
            ' sketch instead.
            partFeatures.Pattern.TeethToPatternGoNoGoSector = 0

            'Auxiliary sketch
            partFeatures.AuxiliarySketch.SketchCI.Entities = colAuxiliarySketch
            partFeatures.AuxiliarySketch.SketchCI.SketchName = "AuxiliarySketch" & strName
            partFeatures.AuxiliarySketch.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            ' The auxiliary sketch gets zero depth on both sides, unlike the tooth sketch, whose
            ' depths come from W.
            partFeatures.AuxiliarySketch.Depth1 = 0
            partFeatures.AuxiliarySketch.Depth2 = 0

            'Relief cut
            partFeatures.Keyway.SketchCI.Entities = colEntitiesReliefGoNoGo
            partFeatures.Keyway.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            partFeatures.Keyway.IsCut = True
            If DefaultGTX.enmGoNoGo = CADCreatingGoNoGo.NotGoSectorRingGage Then
                partFeatures.Keyway.SketchCI.SketchName = "SectorReliefSketch"
                partFeatures.Keyway.Name = "SectorRelief"
            Else
                partFeatures.Keyway.SketchCI.SketchName = "TIFReliefSketch"
                partFeatures.Keyway.Name = "TIFRelief"
            End If

            Return partFeatures
        End Get
    End Property

    ''' <summary>
    ''' Returns the closed half-section of the ring body that PartCADGoNoGo revolves. X runs across
    ''' the ring width from -W/2 to +W/2, and Y runs between the gage major radius and A/2. Lines
    ''' are added in chain order, each starting where the previous one ended, so the last line
    ''' returns to the first line's start. Dropping or reordering lines would leave an open profile.
    ''' The Go composite variant and the two no-go variants close the loop through differently
    ''' shaped steps.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property colRevolveEntitiesGoNoGo As Collection
        Get
            Dim i As Short
            Dim dblA, dblB, dblD, dblR, dblW As Double
            Dim Inch = Me.Inch
            Dim dblHalfW, dblHalfA, dblMajorRadius As Double
            'Get Gage Dimensions from Gear Tables
            GetGageDimensionsEXT_CS8_61(dblA, dblB, dblD, dblR, dblW)

            dblHalfW = dblW / 2
            dblHalfA = dblA / 2
            ' Uses the gage major diameter, which already adds the fillet radius to the gear's
            ' major diameter.
            dblMajorRadius = dblMajorDiameterGoNoGo / 2
            ' Empties the shared cached collection; a Nothing field is skipped. Removing index 1
            ' repeatedly works because the 1-based Collection shifts items down after each
            ' removal. The For bound is evaluated once, so the loop runs exactly the starting
            ' Count times. The profile itself is built in a new local collection, not in this
            ' field.
            If Not m_colRevolveEntities Is Nothing Then
                For i = 1 To m_colRevolveEntities.Count
                    m_colRevolveEntities.Remove(1)
                Next
            End If
            Dim line As New LineCI
            'Create a collection to store the line.
            Dim colRevolveCL As New Collection
            ' Side 1 starts lower for the Go composite gage, a quarter addendum below A/2, so it
            ' meets the end of that variant's last step line. Example: A = 2.25 and addendum 0.1
            ' give a start at 1.125 - 0.025 = 1.1, while the other variants start at 1.125.
            Select Case DefaultGTX.enmGoNoGo
                Case CADCreatingGoNoGo.GoCompositeRingGage
                    ' Each entity is added empty, fetched back as the last item by the 1-based
                    ' index Count, and only then given coordinates.
                    colRevolveCL.Add(New LineCI, , , ) 'Add a new line to collection call line sketch
                    line = CType(colRevolveCL(colRevolveCL.Count), LineCI)
                    line.Xs = -dblHalfW
                    line.Ys = dblHalfA - dblAddendum * 0.25
                    line.Xe = -dblHalfW
                    line.Ye = dblMajorRadius
                    line.Restraint(0) = EntitiesCI.Restraints.Vertical
                    line.DimOrientation(0) = EntitiesCI.DimensionOrient.Horizontal
                    line.DimensionPartner(0) = 0
                    line.DimensionName(0) = "Side1"
                    ' DimX and DimY take twice the end coordinates, so an end at (-0.25, 0.6)
                    ' places the Side1 dimension at (-0.5, 1.2).
                    line.DimX(0) = line.Xe * 2
                    line.DimY(0) = line.Ye * 2
                Case Else
                    colRevolveCL.Add(New LineCI, , , ) 'Add a new line to collection call line sketch
                    line = CType(colRevolveCL(colRevolveCL.Count), LineCI)
                    line.Xs = -dblHalfW
                    line.Ys = dblHalfA
                    line.Xe = -dblHalfW
                    line.Ye = dblMajorRadius
                    line.Restraint(0) = EntitiesCI.Restraints.Vertical
                    line.DimOrientation(0) = EntitiesCI.DimensionOrient.Horizontal
                    line.DimensionPartner(0) = 0
                    line.DimensionName(0) = "Side1"
                    line.DimX(0) = line.Xe * 2
                    line.DimY(0) = line.Ye * 2
            End Select


            '' #2
            colRevolveCL.Add(New LineCI, , , ) 'Outside line
            line = CType(colRevolveCL(colRevolveCL.Count), LineCI)
            line.Xs = -dblHalfW
            line.Ys = dblMajorRadius
            line.Xe = dblHalfW
            line.Ye = dblMajorRadius
            line.Restraint(0) = EntitiesCI.Restraints.Horizontal
            line.DimOrientation(0) = EntitiesCI.DimensionOrient.Vertical
            line.DimensionPartner(0) = 0
            line.DimensionPartner(0) = 0
            line.DimensionName(0) = "OutsideRadius"
            line.DimX(0) = line.Xs * 2
            line.DimY(0) = 0


            '' #3
            colRevolveCL.Add(New LineCI, , , ) 'Second side
            line = CType(colRevolveCL(colRevolveCL.Count), LineCI)
            line.Xs = dblHalfW
            line.Ys = dblMajorRadius
            line.Xe = dblHalfW
            line.Ye = dblHalfA
            line.Restraint(0) = EntitiesCI.Restraints.Vertical
            line.DimOrientation(0) = EntitiesCI.DimensionOrient.Horizontal
            line.DimensionPartner(0) = 0
            line.DimensionName(0) = "Side2"
            line.DimX(0) = line.Xs * 2
            line.DimY(0) = line.Ys * 2
            Select Case DefaultGTX.enmGoNoGo
                Case CADCreatingGoNoGo.GoCompositeRingGage


                    '' #4 Line joining side to addedum
                    colRevolveCL.Add(New LineCI, , , ) 'Line from side outside Diameter
                    line = CType(colRevolveCL(colRevolveCL.Count), LineCI)
                    line.Xs = dblHalfW
                    line.Ys = dblHalfA
                    line.Xe = -dblB * 0.5
                    line.Ye = dblHalfA
                    line.Restraint(0) = EntitiesCI.Restraints.Horizontal
                    line.Restraint(1) = EntitiesCI.Restraints.Fixed
                    line.DimOrientation(0) = EntitiesCI.DimensionOrient.Horizontal
                    line.DimensionPartner(0) = 0
                    '' #5 addendum overhang for pointing
                    colRevolveCL.Add(New LineCI, , , ) 'Step line
                    line = CType(colRevolveCL(colRevolveCL.Count), LineCI)
                    line.Xs = -dblB * 0.5
                    line.Ys = dblHalfA
                    line.Xe = -dblB * 0.5
                    line.Ye = dblHalfA - dblAddendum * 0.25
                    line.Restraint(0) = EntitiesCI.Restraints.Vertical
                    line.DimensionPartner(0) = 0

                    '' #6 Line joining side to Small Side
                    colRevolveCL.Add(New LineCI, , , ) 'Line from side outside Diameter
                    line = CType(colRevolveCL(colRevolveCL.Count), LineCI)
                    line.Xs = -dblB * 0.5
                    line.Ys = dblHalfA - dblAddendum * 0.25
                    line.Xe = -dblHalfW
                    line.Ye = dblHalfA - dblAddendum * 0.25
                    line.Restraint(0) = EntitiesCI.Restraints.Horizontal

                Case CADCreatingGoNoGo.NotGoCompositeRingGage, CADCreatingGoNoGo.NotGoSectorRingGage
                    '' #4 Line joining side to addedum
                    colRevolveCL.Add(New LineCI, , , ) 'Line from side outside Diameter
                    line = CType(colRevolveCL(colRevolveCL.Count), LineCI)
                    line.Xs = -dblHalfW
                    line.Ys = dblHalfA
                    line.Xe = -dblB * 0.5
                    line.Ye = dblHalfA
                    line.Restraint(0) = EntitiesCI.Restraints.Horizontal

                    '' #5
                    colRevolveCL.Add(New LineCI, , , ) 'Step line
                    line = CType(colRevolveCL(colRevolveCL.Count), LineCI)
                    line.Xs = -dblB * 0.5
                    line.Ys = dblHalfA
                    line.Xe = -dblB * 0.5
                    line.Ye = dblHalfA - dblAddendum * 0.25
                    line.Restraint(0) = EntitiesCI.Restraints.Vertical
                    line.DimensionPartner(0) = 0


                    '' #6 Line joining side to Small Side
                    colRevolveCL.Add(New LineCI, , , ) 'Line from side outside Diameter
                    line = CType(colRevolveCL(colRevolveCL.Count), LineCI)
                    line.Xs = -dblB * 0.5
                    line.Ys = dblHalfA - dblAddendum * 0.25
                    line.Xe = dblB * 0.5
                    line.Ye = dblHalfA - dblAddendum * 0.25
                    line.Restraint(0) = EntitiesCI.Restraints.Horizontal

                    '' #7 Line joining small side to Second Small Side
                    colRevolveCL.Add(New LineCI, , , ) 'Line from side outside Diameter
                    line = CType(colRevolveCL(colRevolveCL.Count), LineCI)
                    line.Xs = dblB * 0.5
                    line.Ys = dblHalfA - dblAddendum * 0.25
                    line.Xe = dblB * 0.5
                    line.Ye = dblHalfA
                    line.Restraint(0) = EntitiesCI.Restraints.Vertical

                    '' #8 Line joining small side of ring gage to side
                    colRevolveCL.Add(New LineCI, , , ) 'Line from side outside Diameter
                    line = CType(colRevolveCL(colRevolveCL.Count), LineCI)
                    line.Xs = dblB * 0.5
                    line.Ys = dblHalfA
                    line.Xe = dblHalfW
                    line.Ye = dblHalfA
                    line.Restraint(0) = EntitiesCI.Restraints.Horizontal
            End Select

            Return colRevolveCL

        End Get
    End Property
    ''' <summary>
    ''' Builds the relief-cut sketch centred on the gear axis, using half of dblFormDiameter as its
    ''' radius. For a no-go sector ring gage, the result is a closed outline of four lines and four
    ''' arcs, moving between the form radius and the gage major radius at angles derived from the
    ''' tooth count. For every other variant it is a single full circle at the form diameter.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property colEntitiesReliefGoNoGo As Collection
        Get
            Dim dblRadius, dblDiameter As Double
            Dim colRelief As New Collection
            dblDiameter = dblFormDiameter
            dblRadius = dblDiameter / 2
            If DefaultGTX.enmGoNoGo = CADCreatingGoNoGo.NotGoSectorRingGage Then
                Dim line As New LineCI
                Dim arc As New ArcByCSECI

                '360 degrees = 6.28319 radians
                Dim lRadLast As Single
                ' lRadLast is the angle spanned by the sector's teeth after the first: (sector
                ' teeth - 1) tooth spacings. For 20 teeth the sector count is 2, so lRadLast =
                ' 1/20 × 2π ≈ 0.314 rad (18 degrees). The / operator divides in floating point, so
                ' the integer operands are not truncated.
                lRadLast = ((intNumberOfTeethGoNoGoSector - 1) / intNumberOfTeeth) * (2 * PI)

                Dim lRadLOC As Single
                ' lRadLOC is half a revolution rounded down to a whole tooth, Int(N/2) tooth
                ' spacings. For 20 teeth it is 10/20 × 2π = π. For 21 teeth, Int(10.5) = 10 gives
                ' 10/21 × 2π ≈ 2.992 rad.
                lRadLOC = (Int((intNumberOfTeeth / 2))) / intNumberOfTeeth * (2 * PI)

                Dim lRadSmall, lRadBig As Single
                lRadSmall = lRadLOC 'radian measure to small end of tooth nearest pitch centerline
                ' lRadBig lies lRadLast beyond lRadSmall, so for 20 teeth the two angles are π and
                ' π + 0.314. The angles are Single, so the points below carry Single precision in
                ' their angles.
                lRadBig = lRadLOC + lRadLast 'large end of tooth last pitched

                'MajorDiameter
                colRelief.Add(New LineCI, , , ) 'Treat first tooth as rack, from Pitch Diameter to Major Diameter
                ' Every point below is r·Cos(angle), -r·Sin(angle). Because the Y sign is negated,
                ' increasing angles advance clockwise in the sketch. The outline starts on the
                ' positive X axis, steps out from the form radius to the major radius, then arcs
                ' at the major radius from angle 0 to lRadBig.
                line = CType(colRelief(colRelief.Count), LineCI)
                line.Xs = dblRadius
                line.Ys = 0
                line.Xe = dblMajorDiameterGoNoGo / 2
                line.Ye = 0
                colRelief.Add(New ArcByCSECI, , , ) 'Start arc at Major Diameter and pass last tooth centerpoint to Major Diameter
                arc = CType(colRelief(colRelief.Count), ArcByCSECI)
                arc.Xs = dblMajorDiameterGoNoGo / 2
                arc.Ys = 0
                arc.Xe = dblMajorDiameterGoNoGo / 2 * Cos(lRadBig)
                arc.Ye = 0 - dblMajorDiameterGoNoGo / 2 * Sin(lRadBig)
                arc.Xc = 0
                arc.Yc = 0
                ' Each arc in this outline is centred on the origin and uses Direction = 1.
                arc.Direction = 1

                'From Major Diameter to Root
                colRelief.Add(New LineCI, , , ) 'Treat last tooth as rack
                ' Drops back along the lRadBig ray to the form radius. The next arc then runs at
                ' the form radius from lRadBig back to lRadSmall, so these two angles bound the
                ' sector of teeth.
                line = CType(colRelief(colRelief.Count), LineCI)
                line.Xs = dblMajorDiameterGoNoGo / 2 * Cos(lRadBig)
                line.Ys = -dblMajorDiameterGoNoGo / 2 * Sin(lRadBig)
                line.Xe = dblRadius * Cos(lRadBig)
                line.Ye = -(dblRadius) * Sin(lRadBig)

                colRelief.Add(New ArcByCSECI, , , ) 'Arc across last tooth length at root diameter
                arc = CType(colRelief(colRelief.Count), ArcByCSECI)
                arc.Xs = dblRadius * Cos(lRadBig)
                arc.Ys = -dblRadius * Sin(lRadBig)
                arc.Xe = dblRadius * Cos(lRadSmall)
                arc.Ye = -dblRadius * Sin(lRadSmall)
                arc.Xc = 0
                arc.Yc = 0
                arc.Direction = 1

                colRelief.Add(New LineCI, , , ) 'From root of first tooth back to Major Diameter
                ' Rises along the lRadSmall ray to the major radius. The following arc ends at
                ' lRadLast, a line drops there to the form radius, and the final arc returns to
                ' (radius, 0), so the outline ends where the first line began.
                line = CType(colRelief(colRelief.Count), LineCI)
                line.Xs = dblRadius * Cos(lRadSmall)
                line.Ys = -dblRadius * Sin(lRadSmall)
                line.Xe = dblMajorDiameterGoNoGo / 2 * Cos(lRadSmall)
                line.Ye = -dblMajorDiameterGoNoGo / 2 * Sin(lRadSmall)

                colRelief.Add(New ArcByCSECI, , , ) 'Arc at Major Diameter
                arc = CType(colRelief(colRelief.Count), ArcByCSECI)
                arc.Xs = dblMajorDiameterGoNoGo / 2 * Cos(lRadSmall)
                arc.Ys = -dblMajorDiameterGoNoGo / 2 * Sin(lRadSmall)
                arc.Xe = dblMajorDiameterGoNoGo / 2 * Cos(lRadLast)
                arc.Ye = -dblMajorDiameterGoNoGo / 2 * Sin(lRadLast)
                arc.Xc = 0
                arc.Yc = 0
                arc.Direction = 1

                colRelief.Add(New LineCI, , , ) 'From Major Diameter back to form diameter
                line = CType(colRelief(colRelief.Count), LineCI)
                line.Xs = dblMajorDiameterGoNoGo / 2 * Cos(lRadLast)
                line.Ys = -dblMajorDiameterGoNoGo / 2 * Sin(lRadLast)
                line.Xe = dblRadius * Cos(lRadLast)
                line.Ye = -(dblRadius) * Sin(lRadLast)

                colRelief.Add(New ArcByCSECI, , , ) 'Close the sketch at form diameter
                arc = CType(colRelief(colRelief.Count), ArcByCSECI)
                arc.Xs = dblRadius * Cos(lRadLast)
                arc.Ys = -dblRadius * Sin(lRadLast)
                arc.Xe = dblRadius
                arc.Ye = 0
                arc.Xc = 0
                arc.Yc = 0
                arc.Direction = 1
            Else
                ' Every other variant gets one full circle at the form diameter, since dblRadius*2
                ' gives back dblFormDiameter. It is dimensioned as MinorDiameter with its label
                ' placed at the pitch diameter coordinates, and has a Concentric orientation at
                ' index 1.
                Dim circle As New CircleCI
                colRelief.Add(New CircleCI, , , )
                circle = CType(colRelief(colRelief.Count), CircleCI)
                circle.Xc = 0
                circle.Yc = 0
                circle.Zc = 0
                circle.Diameter = dblRadius * 2
                circle.DimensionName(0) = "MinorDiameter"
                circle.DimOrientation(0) = EntitiesCI.DimensionOrient.Diameter
                circle.DimX(0) = dblPitchDiameter
                circle.DimY(0) = dblPitchDiameter
                circle.Construction = False
                circle.DimOrientation(1) = EntitiesCI.DimensionOrient.Concentric
                circle.DimensionPartner(1) = 0
            End If

            Return colRelief
        End Get
    End Property

    ''' <summary>
    ''' Calculate the big diameter 
    ''' </summary>
    ''' <returns></returns>
    <Browsable(False)>
    Public ReadOnly Property dblMajorDiameterGoNoGo As Double
        Get
            ' Adds the full fillet radius to the major diameter, so the revolve radius grows by
            ' half the fillet radius. A major diameter of 2.0 with fillet 0.02 gives 2.02 here and
            ' 1.01 as the profile's radius.
            Return dblMajorDiameter + dblFilletRadius
        End Get
    End Property

    ''' <summary>
    ''' Maps the gear's tooth count to the number of teeth a sector gage spans, in bands of 14 teeth
    ''' above 30. Under 6 gives 1, 6–30 gives 2, 31–44 gives 3, 45–58 gives 4, 59–72 gives 5, 73–86
    ''' gives 6, and 87 or more gives 7. Cases are tested in order, so the first bound above the
    ''' count wins, and zero or negative counts land in the first case.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property intNumberOfTeethGoNoGoSector As Integer
        Get
            Select Case intNumberOfTeeth
                Case Is < 6
                    Return 1
                Case Is < 31
                    '2T = 6 - 30 @ Pd
                    Return 2
                Case Is < 45
                    '3T = 31 - 44 @ Pd
                    Return 3
                Case Is < 59
                    '4T = 45 - 58T @ Pd
                    Return 4
                Case Is < 73
                    Return 5
                Case Is < 87
                    Return 6
                Case Else
                    Return 7
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each Measurement_Over_Pins string is the grid-facing form of the matching Double property,
    ''' shown in the "h Inspection" category. It formats the Double with strDecimals plus two more
    ''' zero digits and appends LengthUnits. All six share PropertyOrder 461.
    ''' </summary>
    <PropertyOrder(461)>
    <Category("h Inspection"), Description("Defines the Go Composite Ring Measurement Over Pins.")> _
    Public ReadOnly Property Measurement_Over_Pins_Go_Composite_Ring() As String
        Get
            Return Format(dblMeasurementOverPinsGoCompositeRing, strDecimals & "00" & LengthUnits)
        End Get
    End Property
    ''' <summary>
    ''' Browsable(False) hides the Double from the grid; the string property above is the visible
    ''' form.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblMeasurementOverPinsGoCompositeRing() As Double
        Get
            Dim dblMOP As Double = 0

            Return dblMOP

        End Get
    End Property
    ''' <summary>
    ''' Same pattern for the NotGo composite ring: the string wraps the Double property below it.
    ''' </summary>
    <PropertyOrder(461)>
    <Category("h Inspection"), Description("Defines the NotGo Composite Ring Measurement Over Pins.")> _
    Public ReadOnly Property Measurement_Over_Pins_NotGo_Composite_Ring() As String
        Get
            Return Format(dblMeasurementOverPinsNotGoCompositeRing, strDecimals & "00" & LengthUnits)
        End Get
    End Property
    <Browsable(False)> _
    Public ReadOnly Property dblMeasurementOverPinsNotGoCompositeRing() As Double
        Get
            Dim dblMOP As Double = 0

            Return dblMOP

        End Get
    End Property
    ''' <summary>
    ''' Same pattern, wrapping dblMeasurementOverPinsNotGoSectorRing.
    ''' </summary>
    <PropertyOrder(461)>
    <Category("h Inspection"), Description("Defines the Go Sector Ring Measurement Over Pins.")> _
    Public ReadOnly Property Measurement_Over_Pins_NotGo_Sector_Ring() As String
        Get
            Return Format(dblMeasurementOverPinsNotGoSectorRing, strDecimals & "00" & LengthUnits)
        End Get
    End Property
    <Browsable(False)> _
    Public ReadOnly Property dblMeasurementOverPinsNotGoSectorRing() As Double
        Get
            Dim dblMOP As Double = 0

            Return dblMOP

        End Get
    End Property


    ''' <summary>
    ''' The plug measurements follow the ring measurements and use the same format string and
    ''' ordering value.
    ''' </summary>
    <PropertyOrder(461)>
    <Category("h Inspection"), Description("Defines the Go Composite Plug Measurement Over Pins.")> _
    Public ReadOnly Property Measurement_Over_Pins_Go_Composite_Plug() As String
        Get
            Return Format(dblMeasurementOverPinsGoCompositePlug, strDecimals & "00" & LengthUnits)
        End Get
    End Property
    <Browsable(False)> _
    Public ReadOnly Property dblMeasurementOverPinsGoCompositePlug() As Double
        Get
            Dim dblMOP As Double = 0

            Return dblMOP

        End Get
    End Property
    <PropertyOrder(461)>
    <Category("h Inspection"), Description("Defines the NotGo Composite Plug Measurement Over Pins.")> _
    Public ReadOnly Property Measurement_Over_Pins_NotGo_Composite_Plug() As String
        Get
            Return Format(dblMeasurementOverPinsNotGoCompositePlug, strDecimals & "00" & LengthUnits)
        End Get
    End Property
    <Browsable(False)> _
    Public ReadOnly Property dblMeasurementOverPinsNotGoCompositePlug() As Double
        Get
            Dim dblMOP As Double = 0

            Return dblMOP

        End Get
    End Property
    ''' <summary>
    ''' Same pattern for the NotGo sector plug, wrapping the Double property below it.
    ''' </summary>
    <PropertyOrder(461)>
    <Category("h Inspection"), Description("Defines the NotGo Sector Plug Measurement Over Pins.")> _
    Public ReadOnly Property Measurement_Over_Pins_NotGo_Sector_Plug() As String
        Get
            Return Format(dblMeasurementOverPinsNotGoSectorPlug, strDecimals & "00" & LengthUnits)
        End Get
    End Property
    <Browsable(False)> _
    Public ReadOnly Property dblMeasurementOverPinsNotGoSectorPlug() As Double
        Get
            Dim dblMOP As Double = 0

            Return dblMOP

        End Get
    End Property
    ''' <summary>
    ''' Pin size scales inversely with diametral pitch: at diametral pitch 12 the plug pin is 1.92 /
    ''' 12 = 0.16. A zero pitch yields positive infinity from Double division rather than an
    ''' exception.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblPinDiameterGoNoGoPlug() As Double
        Get

            Return 1.92 / dblDiametralPitch
        End Get
    End Property
    ''' <summary>
    ''' Both pin-diameter strings use a fixed five-decimal format instead of strDecimals, and share
    ''' PropertyOrder 460, ahead of the measurements.
    ''' </summary>
    <PropertyOrder(460)>
    <Category("h Inspection"), Description("Defines the GoNoGo Pin Diameter for measurement over pins.")> _
    Public ReadOnly Property Pin_Diameter_GoNoGoPlug() As String
        Get
            Return Format(dblPinDiameterGoNoGoPlug, "0.00000" & LengthUnits)
        End Get
    End Property
    ''' <summary>
    ''' Ring pins are smaller than plug pins at the same pitch: at diametral pitch 12 the ring pin
    ''' is 1.728 / 12 = 0.144, against 0.16 for the plug.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblPinDiameterGoNoGoRing() As Double
        Get
            Return 1.728 / dblDiametralPitch
        End Get
    End Property
    <PropertyOrder(460)>
    <Category("h Inspection"), Description("Defines the GoNoGo Pin Diameter for measurement over pins.")> _
    Public ReadOnly Property Pin_Diameter_GoNoGoRing() As String
        Get
            Return Format(dblPinDiameterGoNoGoRing, "0.00000" & LengthUnits)
        End Get
    End Property

    ''' <summary>
    ''' Calculate the dimensions for the creation of gages.  
    ''' </summary>
    ''' <param name="A">Width across the gear or pinion</param>
    ''' <param name="B">Pitch Diameter</param>
    ''' <param name="D">Height to the beginning of the tapper for the gear/pinion</param>
    ''' <param name="R">End Mill Diameter</param>
    ''' <param name="W">Ring thickness</param>
    Public Sub GetGageDimensionsEXT_CS8_61(ByRef A As Double, ByRef B As Double, ByRef D As Double, ByRef R As Double, ByRef W As Double)
        ' Chooses one row of a size table by the gear's major diameter, testing upper bounds in
        ' ascending order so the first bound not exceeded wins. A diameter exactly on a bound
        ' belongs to the smaller row, and anything above 7 inches takes the last row. Every table
        ' value and bound is multiplied by Inch, so the comparison and the results follow the
        ' project units. Example: a major diameter of 0.8 inch falls in the 1-inch row, giving A =
        ' 2.25, B = 1/8, D = 3/16 and R = 1/32. W is then 1/2 for a Go composite ring gage and 3/8
        ' otherwise.
        Dim MaxGage As Double
        MaxGage = dblMajorDiameter
        If MaxGage <= 9 / 24 * Inch Then  '.375
            A = 1.5 * Inch
            B = 3 / 32 * Inch
            ' D is zero only in this smallest row; every larger row sets a positive D.
            D = 0
            R = 1 / 32 * Inch

            ' W depends on the variant as well as the size. In the two smallest rows both branches
            ' give the same width. From the 1-inch row up, the Go composite ring gage is thicker
            ' by 1/8 through the 4-inch row and by 1/4 from the 5-inch row on.
            Select Case DefaultGTX.enmGoNoGo
                Case CADCreatingGoNoGo.GoCompositeRingGage
                    W = 1 / 4 * Inch
                Case Else
                    W = 1 / 4 * Inch
            End Select

        ElseIf MaxGage <= 12 / 24 * Inch Then  '.5
            A = 1.5 * Inch
            B = 1 / 8 * Inch
            D = 3 / 16 * Inch
            R = 1 / 32 * Inch
            Select Case DefaultGTX.enmGoNoGo
                Case CADCreatingGoNoGo.GoCompositeRingGage
                    W = 3 / 8 * Inch
                Case Else
                    W = 3 / 8 * Inch
            End Select
        ElseIf MaxGage <= 24 / 24 * Inch Then  '1
            A = 2.25 * Inch
            B = 1 / 8 * Inch
            D = 3 / 16 * Inch
            R = 1 / 32 * Inch
            Select Case DefaultGTX.enmGoNoGo
                Case CADCreatingGoNoGo.GoCompositeRingGage
                    W = 1 / 2 * Inch
                Case Else
                    W = 3 / 8 * Inch
            End Select
        ElseIf MaxGage <= 36 / 24 * Inch Then  '1.5
            A = 3 * Inch
            B = 3 / 16 * Inch
            D = 5 / 8 * Inch
            R = 1 / 16 * Inch
            Select Case DefaultGTX.enmGoNoGo
                Case CADCreatingGoNoGo.GoCompositeRingGage
                    W = 5 / 8 * Inch
                Case Else
                    W = 1 / 2 * Inch
            End Select
        ElseIf MaxGage <= 54 / 24 * Inch Then  '2.25
            A = 4 * Inch
            B = 3 / 16 * Inch
            D = 1 * Inch
            R = 1 / 16 * Inch
            Select Case DefaultGTX.enmGoNoGo
                Case CADCreatingGoNoGo.GoCompositeRingGage
                    W = 5 / 8 * Inch
                Case Else
                    W = 1 / 2 * Inch
            End Select
        ElseIf MaxGage <= 72 / 24 * Inch Then  '3.00
            A = 6 * Inch
            B = 1 / 4 * Inch
            D = (1 + 5 / 8) * Inch
            R = 1 / 16 * Inch
            Select Case DefaultGTX.enmGoNoGo
                Case CADCreatingGoNoGo.GoCompositeRingGage
                    W = 3 / 4 * Inch
                Case Else
                    W = 5 / 8 * Inch
            End Select
        ElseIf MaxGage <= 96 / 24 * Inch Then  '4.00
            A = 6 * Inch
            B = 1 / 4 * Inch
            D = (2 + 3 / 8) * Inch
            R = 1 / 16 * Inch
            Select Case DefaultGTX.enmGoNoGo
                Case CADCreatingGoNoGo.GoCompositeRingGage
                    W = 3 / 4 * Inch
                Case Else
                    W = 5 / 8 * Inch
            End Select

        ElseIf MaxGage <= 120 / 24 * Inch Then  '5.00
            A = 7 * Inch
            B = 1 / 4 * Inch
            D = (3 + 3 / 8) * Inch
            R = 1 / 16 * Inch
            Select Case DefaultGTX.enmGoNoGo
                Case CADCreatingGoNoGo.GoCompositeRingGage
                    W = 1 * Inch
                Case Else
                    W = 3 / 4 * Inch
            End Select

        ElseIf MaxGage <= 144 / 24 * Inch Then  '6.00
            A = 8 * Inch
            B = 1 / 4 * Inch
            D = (4 + 3 / 8) * Inch
            R = 1 / 16 * Inch
            Select Case DefaultGTX.enmGoNoGo
                Case CADCreatingGoNoGo.GoCompositeRingGage
                    W = 1 * Inch
                Case Else
                    W = 3 / 4 * Inch
            End Select

        ElseIf MaxGage <= 7 * Inch Then  '7.00
            A = (9 + 1 / 2) * Inch
            B = 1 / 4 * Inch
            D = (5 + 3 / 8) * Inch
            R = 1 / 16 * Inch
            Select Case DefaultGTX.enmGoNoGo
                Case CADCreatingGoNoGo.GoCompositeRingGage
                    W = (1 + 1 / 8) * Inch
                Case Else
                    W = 7 / 8 * Inch
            End Select

        Else
            ' Every diameter above 7 inches takes these final values; the table grows no further.
            A = (10 + 1 / 2) * Inch
            B = 1 / 4 * Inch
            D = (6 + 3 / 8) * Inch
            R = 1 / 16 * Inch
            Select Case DefaultGTX.enmGoNoGo
                Case CADCreatingGoNoGo.GoCompositeRingGage
                    W = (1 + 1 / 8) * Inch
                Case Else
                    W = 7 / 8 * Inch
            End Select

        End If

    End Sub


    'Start from the ground up

    <Browsable(False)>
    Public Property colRackBaseEntities() As Collection
        Get
            ' Only a rack gets a collection; for other gear types the getter builds nothing and
            ' returns Nothing. The result is a closed rectangle of four lines. It spans X from
            ' -addendum to dblPitchDepthRack and Y from half a circular pitch above zero down to
            ' -(N - 1/2) pitches, so its length is exactly N circular pitches. Example: circular
            ' pitch 0.5 with 10 teeth gives Ys = 0.25 and Ye = -4.75, a length of 5.0.
            If External_Internal_Rack = ExternalInternalRack.Rack Then


                Dim Inch As Double = Me.Inch

                Dim line As New LineCI
                Dim colSketch As New Collection
                Dim Xs, Ys, Xe, Ye As Double
                Xs = -dblAddendum
                Ys = dblCirclePitch / 2
                Xe = dblPitchDepthRack
                Ye = -dblCirclePitch * (intNumberOfTeeth - 1 / 2)

                '' Pitch Line
                colSketch.Add(New LineCI, , , )
                ' The lines run down the left edge, across the bottom, up the right edge and back
                ' along the top. Each starts at the previous end point, so the loop closes at (Xs,
                ' Ys).
                line = CType(colSketch(colSketch.Count), LineCI)

                line.Xs = Xs
                line.Ys = Ys
                line.Xe = Xs
                line.Ye = Ye
                line.Restraint(0) = EntitiesCI.Restraints.Vertical
                line.DimOrientation(0) = EntitiesCI.DimensionOrient.Horizontal
                line.DimensionPartner(0) = 0


                '' Face 2
                colSketch.Add(New LineCI, , , )
                line = CType(colSketch(colSketch.Count), LineCI)

                line.Xs = Xs
                line.Ys = Ye
                line.Xe = Xe
                line.Ye = Ye
                line.Restraint(0) = EntitiesCI.Restraints.Horizontal
                line.DimOrientation(0) = EntitiesCI.DimensionOrient.Vertical
                line.DimensionPartner(0) = 0

                '' Face 3 - relief from faceline to start of tooth
                colSketch.Add(New LineCI, , , )
                line = CType(colSketch(colSketch.Count), LineCI)

                line.Xs = Xe
                line.Ys = Ye
                line.Xe = Xe
                line.Ye = Ys
                line.Restraint(0) = EntitiesCI.Restraints.Vertical
                line.DimOrientation(0) = EntitiesCI.DimensionOrient.Horizontal
                line.DimensionPartner(0) = 0

                ' Major Diameter
                colSketch.Add(New LineCI, , , )
                line = CType(colSketch(colSketch.Count), LineCI)

                line.Xs = Xe
                line.Ys = Ys
                line.Xe = Xs
                line.Ye = Ys
                line.Restraint(0) = EntitiesCI.Restraints.Horizontal
                line.DimOrientation(0) = EntitiesCI.DimensionOrient.Vertical
                line.DimensionPartner(0) = 0

                Return colSketch
            End If
        End Get
        Set(ByVal value As Collection)
            ' Stores the value in the backing field; the getter above builds its result without
            ' that field.
            m_colRackBaseEntities = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Draw Face Sketch of Rack Plate
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property colFaceRevolveEntities(ByVal myAP As AssyPosition) As Collection
        Get
            ' Builds a six-line closed profile for the rack plate face revolve. It spans X from
            ' -addendum to the rack pitch depth and Y from the axis up to pitch radius plus face
            ' width, with a step that narrows the part nearer the axis.
            Dim Inch As Double = Me.Inch ' to convert dimensions from English units in tables to English or Metric depending upon units for current project

            ' Empties the cached field the same way colRevolveEntitiesGoNoGo does; the profile
            ' itself goes into a new collection.
            If Not m_colRevolveEntities Is Nothing Then
                For i As Short = 1 To m_colRevolveEntities.Count
                    m_colRevolveEntities.Remove(1)
                Next
            End If


            ' Example with pitch diameter 4, face width 1, addendum 0.25 and rack pitch depth 0.5:
            ' Ys = 3, Ye = 2, Xs = -0.25 and Xe = 0.5. The chain visits (0.5,0), (0.5,3),
            ' (-0.25,3), (-0.25,2), (0.25,2) and (0.25,0), then returns to (0.5,0).
            Dim Xs, Ys, Xe, Ye As Double
            ''Outside Contour
            Ys = dblPitchDiameter / 2 + dblFaceWidth  'Pitch Dia plus Face Width
            Ye = dblPitchDiameter / 2
            Xs = -dblAddendum
            Xe = dblPitchDepthRack

            ''BottomFaceSketch
            Dim line As New LineCI
            Dim colRevolveSketch As New Collection
            colRevolveSketch.Add(New LineCI, , , ) 'Add a new line to collection call line sketch
            line = CType(colRevolveSketch(colRevolveSketch.Count), LineCI)
            line.Xs = Xe
            line.Ys = 0
            line.Xe = Xe
            line.Ye = Ys
            line.Restraint(0) = EntitiesCI.Restraints.Vertical
            line.DimOrientation(0) = EntitiesCI.DimensionOrient.Horizontal
            line.DimensionPartner(0) = 0
            line.DimensionName(0) = "FaceFrontDS"

            'Top
            colRevolveSketch.Add(New LineCI, , , ) 'Add a new line to collection call line sketch
            line = CType(colRevolveSketch(colRevolveSketch.Count), LineCI)
            line.Xs = Xe
            line.Ys = Ys
            line.Xe = Xs
            line.Ye = Ys
            line.Restraint(0) = EntitiesCI.Restraints.Horizontal
            line.DimOrientation(0) = EntitiesCI.DimensionOrient.Vertical
            line.DimensionPartner(0) = 0
            line.DimensionName(0) = "TopFaceWidth"
            line.DimX(0) = (Xe + Xs) / 2
            ' The TopFaceWidth label sits midway across the top edge, 3.625 inches above it,
            ' scaled into project units by Inch.
            line.DimY(0) = Ys + (3.625 * Inch)

            'Left side
            colRevolveSketch.Add(New LineCI, , , ) 'Add a new line to collection call line sketch
            line = CType(colRevolveSketch(colRevolveSketch.Count), LineCI)
            line.Xs = Xs
            line.Ys = Ys
            line.Xe = Xs
            line.Ye = Ye
            line.Restraint(0) = EntitiesCI.Restraints.Vertical
            line.DimOrientation(0) = EntitiesCI.DimensionOrient.Horizontal
            line.DimensionPartner(0) = 0
            line.DimensionName(0) = "Side1Thickness"
            line.DimX(0) = Xe + 1

            'Bottom Face line
            colRevolveSketch.Add(New LineCI, , , ) 'Add a new line to collection call line sketch
            line = CType(colRevolveSketch(colRevolveSketch.Count), LineCI)
            line.Xs = Xs
            line.Ys = Ye
            ' The bottom face stops at half the pitch depth, Xe/2, where the next line drops to Y
            ' = 0. This forms the step that makes the region near the axis narrower than the top.
            line.Xe = Xe / 2
            line.Ye = Ye
            line.Restraint(0) = EntitiesCI.Restraints.Horizontal
            line.DimOrientation(0) = EntitiesCI.DimensionOrient.Vertical
            line.DimensionPartner(0) = 0
            line.DimensionName(0) = "OutsideContour"
            line.DimX(0) = Xe / 2

            'Bottom Face Line to Top Face Line
            colRevolveSketch.Add(New LineCI, , , ) 'Add a new line to collection call line sketch
            line = CType(colRevolveSketch(colRevolveSketch.Count), LineCI)
            line.Xs = Xe / 2
            line.Ys = Ye
            line.Xe = Xe / 2
            line.Ye = 0
            line.Restraint(0) = EntitiesCI.Restraints.Vertical
            line.DimensionPartner(0) = 0

            'Bottom To center line
            colRevolveSketch.Add(New LineCI, , , ) 'Add a new line to collection call line sketch
            line = CType(colRevolveSketch(colRevolveSketch.Count), LineCI)
            line.Xs = Xe / 2
            line.Ys = 0
            line.Xe = Xe
            line.Ye = 0
            line.Restraint(0) = EntitiesCI.Restraints.Horizontal
            line.DimensionPartner(0) = 0

            Return colRevolveSketch
        End Get
        Set(ByVal value As Collection)
            ' The setter replaces the shared field that both revolve getters empty before
            ' building.
            m_colRevolveEntities = value
        End Set
    End Property

#End Region ' Drawing Program
End Class
