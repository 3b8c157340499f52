' Builds a PartFeaturesALL description of this gear as CAD features: a base body, a tooth cut, a
' tooth pattern and, for external and face gears, hubs, a bore, a keyway and a bushing. The
' PartCAD property picks the base body by gear kind: a rack extrude, or a revolve for face and
' other gears. It then picks the tooth cut by helix angle and crowning: a helical rack cut, a
' crowned loft, a cut along a gear helix, a nine-section face loft, or a straight extrude. When
' the part is joined to a parent component through an AssyPosition, the tooth cut is shifted along
' the axis by the combined mid-planes and hub projection of both parts. When DefaultGTX.enmGoNoGo
' is nonzero, the whole build goes to PartCADGoNoGo instead.
Imports System.Xml.Serialization
Imports GearTrax.OrderedPropertyGrid
Imports System.ComponentModel
Partial Public Class Spur
    Inherits Materials

    ''' <summary>
    ''' Working storage, excluded from serialization, that is passed to Formulas.CreateToothArray
    ''' each time a crowned tooth loft is built, ahead of the LoftSketchesCrowned calls.
    ''' </summary>
    <NonSerialized>
    Private m_blnPrecise As Boolean
    <NonSerialized>
    Private m_dblDB() As Double

#Region "PartCAD"

    ''' <summary>
    ''' Kept out of XML output and the property grid because it is a read-only, parameterized build
    ''' of features computed on every Get.
    ''' </summary>
    <XmlIgnore()>
    <Browsable(False)>
    Public ReadOnly Property PartCAD(myAP As AssyPosition, blnForDXF As Boolean) As PartFeaturesALL
        Get
            ' Zero selects the full feature build below; any other value hands both arguments
            ' unchanged to PartCADGoNoGo.
            If DefaultGTX.enmGoNoGo = 0 Then
                ' Every revolve in this build (base, hubs, bore, bushing) uses this full turn.
                Const dblDegrees As Single = 360
                Dim PartSpur As New PartFeaturesALL
                ' Units receives this gear's Inch member, the same factor the joined-part offsets
                ' use to rescale a parent's dimensions into this part's units.
                PartSpur.Units = Inch
                PartSpur.PartName = strName
                ' RevolveBase is the axis line shared by the base revolve and, later, the
                ' taper-bore revolve; for a rack it is created but left unset.
                Dim RevolveBase As New LineCI
                PartSpur.SketchRevolveBase.Name = strName.ToString
                ' Racks get a linear extrude as the base body; face gears and every other kind get
                ' a revolve about RevolveBase.
                If External_Internal_Rack = ExternalInternalRack.Rack Then
                    PartSpur.SketchExtrudeBase.SketchCI.Entities = colRackBaseEntities
                    PartSpur.SketchExtrudeBase.IsCut = False
                    ' Splitting the face width equally between Depth1 and Depth2 centres the rack
                    ' body on the Front plane; a face width of 1 gives 0.5 each way.
                    PartSpur.SketchExtrudeBase.Depth1 = dblFaceWidth / 2
                    PartSpur.SketchExtrudeBase.Depth2 = dblFaceWidth / 2
                    PartSpur.SketchExtrudeBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                    PartSpur.SketchExtrudeBase.intSideSE = PartFeaturesALL.enmSide.Side1
                ElseIf External_Internal_Rack = ExternalInternalRack.Face Then
                    PartSpur.SketchRevolveBase.SketchCI.Entities = Me.colFaceRevolveEntities(myAP)
                    ' The axis is a unit construction line along X from the origin; after these
                    ' assignments slot 0 holds Horizontal and slot 1 holds Fixed.
                    With RevolveBase
                        .Xs = 0 : .Ys = 0 : .Xe = 1 : .Ye = 0
                        .Restraint(0) = EntitiesCI.Restraints.Fixed
                        .Construction = True
                        .Restraint(0) = EntitiesCI.Restraints.Horizontal
                        .Restraint(1) = EntitiesCI.Restraints.Fixed
                    End With
                    ' The same RevolveBase object is reused as the taper-bore axis further down,
                    ' so changes to it here reach both features.
                    PartSpur.SketchRevolveBase.Axis = RevolveBase
                    PartSpur.SketchRevolveBase.Degrees = dblDegrees
                    PartSpur.SketchRevolveBase.IsCut = False
                    PartSpur.SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                Else
                    ' External and internal gears revolve the profile from colRevolveEntities,
                    ' with the same axis setup as the face branch.
                    PartSpur.SketchRevolveBase.SketchCI.Entities = Me.colRevolveEntities(myAP)
                    With RevolveBase
                        .Xs = 0 : .Ys = 0 : .Xe = 1 : .Ye = 0
                        .Restraint(0) = EntitiesCI.Restraints.Fixed
                        .Construction = True
                        .Restraint(0) = EntitiesCI.Restraints.Horizontal
                        .Restraint(1) = EntitiesCI.Restraints.Fixed
                    End With
                    PartSpur.SketchRevolveBase.Axis = RevolveBase
                    PartSpur.SketchRevolveBase.Degrees = dblDegrees
                    PartSpur.SketchRevolveBase.IsCut = False
                    PartSpur.SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                End If

                ' The auxiliary sketch is set up identically for every gear kind, on the Front
                ' plane with both depths zero.
                PartSpur.AuxiliarySketch.SketchCI.Entities = colAuxiliarySketch
                PartSpur.AuxiliarySketch.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                PartSpur.AuxiliarySketch.Depth1 = 0
                PartSpur.AuxiliarySketch.Depth2 = 0
                PartSpur.AuxiliarySketch.SketchCI.SketchName = "AuxiliarySketch" & strName
                PartSpur.Pattern.Name = "Pattern" & strName
                PartSpur.SketchExtrudeTooth.Name = "ToothExtrudeCut" & strName
                ' Angles at or below 0.0001 count as straight teeth and take the Else branch; the
                ' angle is in degrees, as the PI/180 conversion below shows.
                If dblHelicalAngle > 0.0001 Then
                    PartSpur.SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName
                    If External_Internal_Rack = ExternalInternalRack.Rack Then
                        ' Helical rack settings go through RackHelix, taken from
                        ' PartSpur.HelicalRackTooth: the inclined plane about Y, a helix depth of
                        ' one face width, the tooth count, and a cut.
                        Dim RackHelix As HelicalRackCI = PartSpur.HelicalRackTooth
                        RackHelix.PlaneAtAngle = PartFeaturesALL.PlanesCI.HelicalRackPlane
                        RackHelix.Axis = "Y"
                        RackHelix.PlaneAtAngleFrom = PartFeaturesALL.PlanesCI.Front
                        RackHelix.HelixPlaneName = "PlaneAtAngle" & strName
                        RackHelix.dblHelixAngle = dblHelicalAngle
                        RackHelix.CutName = "HelicalToothCut"
                        RackHelix.dblHelixDepth = dblFaceWidth
                        ' The final value of HelixPlaneName is "RackToothPlane", replacing the
                        ' strName-based name set a few lines above.
                        RackHelix.HelixPlaneName = "RackToothPlane"
                        RackHelix.intTeeth = intNumberOfTeeth
                        RackHelix.IsCut = True
                        ' Both hands keep Reversed = True; the left hand differs by flipping the
                        ' plane direction and running counter-clockwise.
                        If Helix_Direction = HelixDirection.Right_Hand Then
                            RackHelix.Reversed = True
                            RackHelix.FlipPlaneDirection = False
                            RackHelix.Clockwise = True
                        Else
                            RackHelix.Reversed = True
                            RackHelix.FlipPlaneDirection = True
                            RackHelix.Clockwise = False
                        End If
                        RackHelix.SketchCI.Entities = Me.colToothEntities(0)
                        RackHelix.SketchCI.SketchName = "SketchTooth" & strName
                        RackHelix = Nothing
                    Else
                        ' Crowned teeth, with a drop of at least 0.00001 and a crowning type
                        ' chosen, are cut as a loft of intNumOfSketches sections instead of along
                        ' a helix.
                        If dblCrowningDrop >= 0.00001 And Crowning_Type <> Crowning.None Then
                            ' Runs once, with this gear and the two working fields, before any
                            ' section is built by LoftSketchesCrowned.
                            Formulas.CreateToothArray(Me, m_dblDB, m_blnPrecise, 0, 0, False, False, False)
                            PartSpur.SketchLoftTooth.Name = "ToothCutCrowned" & strName
                            PartSpur.SketchLoftTooth.IsCut = True
                            PartSpur.SketchLoftTooth.intSketches = intNumOfSketches
                            For i As Int16 = 0 To intNumOfSketches - 1
                                Dim Sketch As New SketchCI
                                Dim Offset As Double
                                ' LoftSketchesCrowned returns the section sketch and its plane
                                ' offset for index i through its arguments.
                                LoftSketchesCrowned(i, Offset, Sketch)
                                PartSpur.SketchLoftTooth.Sketch(i) = Sketch
                                PartSpur.SketchLoftTooth.Offset(i) = Offset
                                ' The first half of the sections take one plane direction and the
                                ' rest the other; with 5 sections, i = 0, 1, 2 satisfy i < 2.5 and
                                ' get False, while i = 3 and 4 get True.
                                If i < intNumOfSketches / 2 Then
                                    PartSpur.SketchLoftTooth.blnPlaneDirection(i) = False
                                Else
                                    PartSpur.SketchLoftTooth.blnPlaneDirection(i) = True
                                End If
                            Next
                        Else
                            ' Non-crowned helical gears cut one tooth along a helix on the pitch
                            ' diameter, twice the mid-plane distance deep, with its plane offset
                            ' by the mid-plane from the Front start plane.
                            With PartSpur.HelicalGearTooth
                                .StartPlane = PartFeaturesALL.PlanesCI.Front
                                .HelixPlane = PartFeaturesALL.PlanesCI.HelicalPlane
                                .HelixPlaneName = "HelixPlane" & strName
                                .dblHelixDiameter = dblPitchDiameter
                                .dblHelixDepth = dblMidPlane * 2
                                .HelixName = "GearHelix" & strName
                                .dblYc = 0
                                Dim dblArc As Double = Math.PI * dblPitchDiameter
                                'Offset based on new "dblMidPlane" variable
                                .dblPlaneOffset = dblMidPlane
                                ' Lead = PI × pitch diameter / tan(helix angle); the division by
                                ' Inch here and the multiplication on the next line cancel. A
                                ' pitch diameter of 2 at 45 degrees gives 6.2832 / 1 = 6.2832.
                                ' This local dblCirclePitch exists only inside the With block, so
                                ' the Pattern code further down reads the class member of the same
                                ' name.
                                Dim dblCirclePitch As Double = dblArc / Math.Tan(dblHelicalAngle * (Math.PI / 180)) / Inch
                                .dblWormLead = dblCirclePitch * Inch
                                .SketchName = "SketchHelix" & strName
                                .intWormThreads = 1
                                .CutName = "ToothCut" & strName
                                ' Only Clockwise differs by hand here; unlike the rack case,
                                ' FlipPlaneDirection stays False for both hands.
                                If Helix_Direction = HelixDirection.Right_Hand Then
                                    .Reversed = True
                                    .FlipPlaneDirection = False
                                    .Clockwise = True
                                Else
                                    .Reversed = True
                                    .FlipPlaneDirection = False
                                    .Clockwise = False
                                End If
                                ' The legacy full-involute profile is used only for external
                                ' gears; internal gears take colToothEntities(0) whichever option
                                ' is set.
                                If objOptions.Tooth_Creation = Options.enmToothCreation.Legacy_Full_Involute Then
                                    If External_Internal_Rack = ExternalInternalRack.External Then .SketchCI.Entities = colToothEntitiesLegacy Else .SketchCI.Entities = colToothEntities(0)
                                Else
                                    .SketchCI.Entities = colToothEntities(0)
                                End If
                                .SketchCI.SketchName = "SketchTooth" & strName
                                ' objComp and objPart are untyped, so their members are resolved
                                ' at run time; the parent must expose dblMidPlane, Inch,
                                ' dblHubDiameterSide and dblHubProjectionSide.
                                Dim objComp, objPart
                                objComp = Nothing
                                If myAP IsNot Nothing Then objComp = myAP.objComponentParent
                                Dim dblZOffSet As Double
                                ' Only the two joined mate types shift the cut; otherwise
                                ' dblZOffSet stays 0. For joined parts, the helix, sketch and cut
                                ' names get strName appended a second time.
                                If objComp IsNot Nothing AndAlso (myAP.intMateType = MateType.Joined_Part_Side_1 Or myAP.intMateType = MateType.Joined_Part_Side_2) Then
                                    .HelixName &= strName
                                    .SketchCI.SketchName &= strName
                                    .CutName &= strName
                                    objPart = objComp
                                    If myAP.intMateType = MateType.Joined_Part_Side_2 Then
                                        Dim dblProjection As Double = 0
                                        If objPart.dblHubDiameterSide(1) > 0 Then dblProjection = objPart.dblHubProjectionSide(1)
                                        ' Side 2 offset = own mid-plane + parent mid-plane + the
                                        ' parent's side-1 hub projection, counted only when that
                                        ' hub's diameter is above 0. Parent values are divided by
                                        ' objPart.Inch and multiplied by Inch. Example: own
                                        ' mid-plane 0.5, parent Inch 25.4 against own 1, parent
                                        ' mid-plane 12.7 and projection 25.4 give 0.5 + 0.5 + 1 =
                                        ' 2.
                                        dblZOffSet = dblMidPlane + objPart.dblMidPlane / objPart.Inch * Inch + dblProjection / objPart.Inch * Inch
                                    Else
                                        Dim dblProjection As Double = 0
                                        If objPart.dblHubDiameterSide(2) > 0 Then dblProjection = objPart.dblHubProjectionSide(2)
                                        ' Side 1 builds the same sum from the parent's side-2 hub
                                        ' and negates it, so the cut moves the other way along the
                                        ' axis.
                                        dblZOffSet = -(dblMidPlane + objPart.dblMidPlane / objPart.Inch * Inch + dblProjection / objPart.Inch * Inch)
                                    End If
                                End If
                                ' Also set on this helical path; dblZOffSet is 0 when the part is
                                ' not joined.
                                PartSpur.SketchExtrudeTooth.Offset = dblZOffSet
                                .SketchCI.Plane = PartFeaturesALL.PlanesCI.HelicalPlane
                                .ToothStartPlane = PartFeaturesALL.PlanesCI.Top
                            End With
                        End If
                    End If

                    ' Racks repeat the tooth linearly on the Top plane by the member
                    ' dblCirclePitch / Inch; all other kinds repeat about the axis by 2 × PI /
                    ' teeth radians, e.g. 20 teeth give 0.31416. The same values are written again
                    ' after this branch.
                    If External_Internal_Rack = ExternalInternalRack.Rack Then
                        PartSpur.Pattern.RepeatIncrement = dblCirclePitch / Inch
                        PartSpur.Pattern.dblPatternRadius = 0.05
                        PartSpur.Pattern.PatternType = EntitiesCI.PatternType.Linear
                        PartSpur.Pattern.Plane = PartFeaturesALL.PlanesCI.Top
                    Else
                        PartSpur.Pattern.RepeatIncrement = 2 * Math.PI / intNumberOfTeeth
                        PartSpur.Pattern.dblPatternRadius = dblPitchDiameter / 2
                        PartSpur.Pattern.PatternType = EntitiesCI.PatternType.Circular
                        PartSpur.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
                    End If
                    PartSpur.Pattern.TeethToPattern = intTeethToPattern
                Else
                    ' Straight-tooth path: face gears are lofted, crowned gears lofted as above,
                    ' and the rest extruded.
                    PartSpur.SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName
                    ' Face gears cut each tooth as a loft through nine sections stacked across the
                    ' face width, with offsets measured from the Top plane.
                    If External_Internal_Rack = ExternalInternalRack.Face Then
                        PartSpur.SketchLoftTooth.Name = "ToothCut" & strName
                        PartSpur.SketchLoftTooth.IsCut = True
                        ' intSketches must match the loop bound: nine sections, indices 0 to 8.
                        PartSpur.SketchLoftTooth.intSketches = 9
                        For i As Int16 = 0 To 8
                            Dim Sketch As New SketchCI
                            Dim Offset As Double
                            ' Inner sections sit at i/8 of the face width, e.g. i = 4 with width 1
                            ' gives 0.5. The end sections are replaced so the loft starts below 0
                            ' and ends 0.1% past the width.
                            Offset = i / 8 * dblFaceWidth
                            If i = 0 Then
                                ' The first section is pulled back by a third of (Dp − sqrt(Dp² −
                                ' dblCirclePitch²)); with Dp = 4 and dblCirclePitch = 0.6283 that
                                ' is −(4 − 3.9503) / 3 = −0.0166.
                                Offset = -(dblPitchDiameter - Math.Sqrt(dblPitchDiameter ^ 2 - dblCirclePitch ^ 2)) / 3
                            ElseIf i = 8 Then
                                Offset = dblFaceWidth * 1.001
                            End If
                            ' Each section's profile comes from colFaceGearSketchEntities at that
                            ' offset, with 1.1 times the addendum.
                            Dim Entities As Microsoft.VisualBasic.Collection = Me.colFaceGearSketchEntities(Offset, dblAddendum * 1.1, True)
                            Sketch.Entities = Entities
                            Sketch.SketchName = "FaceToothSketch" & i.ToString
                            PartSpur.SketchLoftTooth.Sketch(i) = Sketch
                            ' The loft plane sits at half the pitch diameter plus the section
                            ' offset, so the sections run outward from the pitch radius across the
                            ' face width.
                            PartSpur.SketchLoftTooth.Offset(i) = dblPitchDiameter / 2 + Offset
                            PartSpur.SketchLoftTooth.blnPlaneDirection(i) = False
                            PartSpur.SketchLoftTooth.Offsetplane = PartFeaturesALL.PlanesCI.Top
                        Next

                    Else
                        ' Crowned straight gears use the same loft construction as crowned helical
                        ' gears.
                        If dblCrowningDrop >= 0.00001 And Crowning_Type <> Crowning.None Then
                            Formulas.CreateToothArray(Me, m_dblDB, m_blnPrecise, 0, 0, False, False, False)
                            PartSpur.SketchLoftTooth.Name = "ToothCutCrowned" & strName
                            PartSpur.SketchLoftTooth.IsCut = True
                            PartSpur.SketchLoftTooth.intSketches = intNumOfSketches
                            For i As Int16 = 0 To intNumOfSketches - 1
                                Dim Sketch As New SketchCI
                                Dim Offset As Double
                                LoftSketchesCrowned(i, Offset, Sketch)
                                PartSpur.SketchLoftTooth.Sketch(i) = Sketch
                                PartSpur.SketchLoftTooth.Offset(i) = Offset
                                If i < intNumOfSketches / 2 Then
                                    PartSpur.SketchLoftTooth.blnPlaneDirection(i) = False
                                Else
                                    PartSpur.SketchLoftTooth.blnPlaneDirection(i) = True
                                End If
                            Next
                        Else
                            ' Uncrowned straight teeth are a symmetric extrude cut through the
                            ' Front plane, half the face width each way.
                            PartSpur.SketchExtrudeTooth.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                            PartSpur.SketchExtrudeTooth.Depth1 = dblFaceWidth / 2
                            PartSpur.SketchExtrudeTooth.Depth2 = dblFaceWidth / 2
                            PartSpur.SketchExtrudeTooth.IsCut = True
                            If objOptions.Tooth_Creation = Options.enmToothCreation.Legacy_Full_Involute Then
                                If External_Internal_Rack = ExternalInternalRack.External Then
                                    PartSpur.SketchExtrudeTooth.SketchCI.Entities = colToothEntitiesLegacy
                                Else
                                    PartSpur.SketchExtrudeTooth.SketchCI.Entities = colToothEntities(0)
                                End If
                            Else
                                PartSpur.SketchExtrudeTooth.SketchCI.Entities = colToothEntities(0)
                            End If
                            PartSpur.SketchExtrudeTooth.SketchCI.SketchName = "SketchTooth" & strName
                            ' Internal gears extrude toward Side2; every other kind reaching this
                            ' point uses Side1.
                            If External_Internal_Rack = ExternalInternalRack.Rack Then
                                PartSpur.SketchExtrudeTooth.intSideSE = PartFeaturesALL.enmSide.Side1
                            ElseIf External_Internal_Rack = ExternalInternalRack.Internal Then
                                PartSpur.SketchExtrudeTooth.intSideSE = PartFeaturesALL.enmSide.Side2
                            ElseIf External_Internal_Rack = ExternalInternalRack.Face Then
                                PartSpur.SketchExtrudeTooth.intSideSE = PartFeaturesALL.enmSide.Side1
                            Else
                                PartSpur.SketchExtrudeTooth.intSideSE = PartFeaturesALL.enmSide.Side1
                            End If
                        End If

                        ' Joined-part axial offset, computed as in the helical branch but without
                        ' renaming features; face gears never reach this code, so their cut gets
                        ' no offset.
                        Dim objComp As Object
                        objComp = Nothing
                        If myAP IsNot Nothing Then objComp = myAP.objComponentParent
                        Dim dblZOffSet As Double
                        If objComp IsNot Nothing AndAlso (myAP.intMateType = MateType.Joined_Part_Side_1 Or myAP.intMateType = MateType.Joined_Part_Side_2) Then
                            Dim objPart = objComp
                            ' This first value is replaced in both branches below, which also add
                            ' the parent's hub projection.
                            dblZOffSet = dblMidPlane + objPart.dblMidPlane / objPart.Inch * Inch
                            If myAP.intMateType = MateType.Joined_Part_Side_2 Then
                                Dim dblProjection As Double = 0
                                If objPart.dblHubDiameterSide(1) > 0 Then dblProjection = objPart.dblHubProjectionSide(1)
                                dblZOffSet = dblMidPlane + objPart.dblMidPlane / objPart.Inch * Inch + dblProjection / objPart.Inch * Inch
                            Else
                                Dim dblProjection As Double = 0
                                If objPart.dblHubDiameterSide(2) > 0 Then dblProjection = objPart.dblHubProjectionSide(2)
                                dblZOffSet = -(dblMidPlane + objPart.dblMidPlane / objPart.Inch * Inch + dblProjection / objPart.Inch * Inch)
                            End If
                        End If
                        PartSpur.SketchExtrudeTooth.Offset = dblZOffSet
                    End If

                End If

                ' Pattern settings applied to every gear, helical or straight, using the same
                ' rules as in the helical branch.
                If External_Internal_Rack = ExternalInternalRack.Rack Then
                    PartSpur.Pattern.RepeatIncrement = dblCirclePitch / Inch
                    PartSpur.Pattern.dblPatternRadius = 0.05
                    PartSpur.Pattern.PatternType = EntitiesCI.PatternType.Linear
                    PartSpur.Pattern.Plane = PartFeaturesALL.PlanesCI.Top
                Else
                    PartSpur.Pattern.RepeatIncrement = 2 * Math.PI / intNumberOfTeeth
                    PartSpur.Pattern.dblPatternRadius = dblPitchDiameter / 2
                    PartSpur.Pattern.PatternType = EntitiesCI.PatternType.Circular
                    PartSpur.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
                End If
                PartSpur.Pattern.TeethToPattern = intTeethToPattern

                ' Hubs, bore, keyway and bushing are added only for external and face gears;
                ' internal gears and racks are returned without them.
                If External_Internal_Rack = ExternalInternalRack.External Then
                    ' Each hub is revolved from its side's profile at the mid-plane; a hub
                    ' diameter of 0 or less turns that revolve into a cut instead of added
                    ' material.
                    PartSpur.HubRevolve1.SketchCI.Entities = colHubRevolveEntities(1, dblMidPlane)
                    PartSpur.HubRevolve1.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                    PartSpur.HubRevolve1.SketchCI.SketchName = "HubSketchSide1"
                    PartSpur.HubRevolve1.Name = "HubRevolve1"
                    PartSpur.HubRevolve1.Degrees = dblDegrees
                    If Me.dblHubDiameterSide(1) > 0 Then PartSpur.HubRevolve1.IsCut = False Else PartSpur.HubRevolve1.IsCut = True

                    PartSpur.HubRevolve2.SketchCI.Entities = colHubRevolveEntities(2, dblMidPlane)
                    PartSpur.HubRevolve2.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                    PartSpur.HubRevolve2.SketchCI.SketchName = "HubSketchSide2"
                    PartSpur.HubRevolve2.Name = "HubRevolve2"
                    PartSpur.HubRevolve2.Degrees = dblDegrees
                    If Me.dblHubDiameterSide(2) > 0 Then PartSpur.HubRevolve2.IsCut = False Else PartSpur.HubRevolve2.IsCut = True

                    ' The taper bore is a cut revolved about the same RevolveBase axis as the base
                    ' body.
                    PartSpur.TaperBoreRevolve.SketchCI.Entities = colBoreCutRevolveEntities(Me, 0)
                    PartSpur.TaperBoreRevolve.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                    PartSpur.TaperBoreRevolve.SketchCI.SketchName = "BoreRevolveSketch"
                    PartSpur.TaperBoreRevolve.Axis = RevolveBase
                    PartSpur.TaperBoreRevolve.Degrees = dblDegrees
                    PartSpur.TaperBoreRevolve.IsCut = True
                    PartSpur.TaperBoreRevolve.Name = "BoreRevolveCut"
                    ' The bore object and the keyway profile both come from this gear's own data
                    ' through Formulas and colKeyway.
                    PartSpur.objBore = Formulas.GetChildBoreObject(Me)
                    PartSpur.Keyway.SketchCI.Entities = colKeyway(Me, 0)
                    PartSpur.Keyway.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                    PartSpur.Keyway.SketchCI.SketchName = "KeywaySketch"
                    PartSpur.Keyway.Name = "Keyway"
                    PartSpur.Keyway.IsCut = True

                    ' The bushing is a full-turn revolve that adds material rather than cutting.
                    PartSpur.BushingRevolve.SketchCI.Entities = colBushingRevolveEntities(Me)
                    PartSpur.BushingRevolve.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                    PartSpur.BushingRevolve.SketchCI.SketchName = "BushingSketch"
                    PartSpur.BushingRevolve.Name = "BushingRevolve"
                    PartSpur.BushingRevolve.IsCut = False
                    PartSpur.BushingRevolve.Degrees = dblDegrees
                ElseIf External_Internal_Rack = ExternalInternalRack.Face Then
                    PartSpur.HubRevolve1.SketchCI.Entities = colHubRevolveEntities(1, dblMidPlane)
                    PartSpur.HubRevolve1.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                    PartSpur.HubRevolve1.SketchCI.SketchName = "HubSketchSide1"
                    PartSpur.HubRevolve1.Name = "HubRevolve1"
                    PartSpur.HubRevolve1.Degrees = dblDegrees
                    If Me.dblHubDiameterSide(1) > 0 Then PartSpur.HubRevolve1.IsCut = False Else PartSpur.HubRevolve1.IsCut = True

                    PartSpur.HubRevolve2.SketchCI.Entities = colHubRevolveEntities(2, dblMidPlane)
                    PartSpur.HubRevolve2.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                    PartSpur.HubRevolve2.SketchCI.SketchName = "HubSketchSide2"
                    PartSpur.HubRevolve2.Name = "HubRevolve2"
                    PartSpur.HubRevolve2.Degrees = dblDegrees
                    If Me.dblHubDiameterSide(2) > 0 Then PartSpur.HubRevolve2.IsCut = False Else PartSpur.HubRevolve2.IsCut = True

                    PartSpur.TaperBoreRevolve.SketchCI.Entities = colBoreCutRevolveEntities(Me, 0)
                    PartSpur.TaperBoreRevolve.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                    PartSpur.TaperBoreRevolve.SketchCI.SketchName = "BoreRevolveSketch"
                    PartSpur.TaperBoreRevolve.Axis = RevolveBase
                    PartSpur.TaperBoreRevolve.Degrees = dblDegrees
                    PartSpur.TaperBoreRevolve.IsCut = True
                    PartSpur.TaperBoreRevolve.Name = "BoreRevolveCut"
                    PartSpur.objBore = Formulas.GetChildBoreObject(Me)
                    PartSpur.Keyway.SketchCI.Entities = colKeyway(Me, 0)
                    PartSpur.Keyway.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                    PartSpur.Keyway.SketchCI.SketchName = "KeywaySketch"
                    PartSpur.Keyway.Name = "Keyway"
                    PartSpur.Keyway.IsCut = True

                    PartSpur.BushingRevolve.SketchCI.Entities = colBushingRevolveEntities(Me)
                    PartSpur.BushingRevolve.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                    PartSpur.BushingRevolve.SketchCI.SketchName = "BushingSketch"
                    PartSpur.BushingRevolve.Name = "BushingRevolve"
                    PartSpur.BushingRevolve.IsCut = False
                    PartSpur.BushingRevolve.Degrees = dblDegrees
                End If
                ' Joined child objects are attached for every gear kind before the finished
                ' description is returned.
                PartSpur.colJoinedObjects = Formulas.GetChildJoinedObjects(Me)
                Return PartSpur
            Else
                ' The GoNoGo path is the only place blnForDXF is used.
                Return PartCADGoNoGo(myAP, blnForDXF)
            End If

        End Get
    End Property
#End Region ' "PartCAD"
End Class
