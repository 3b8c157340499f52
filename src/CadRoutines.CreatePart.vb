' Builds one SOLIDWORKS part document from a gear, thread or cycloidal set. CreatePartInCad asks
' the set object S for a PartFeaturesALL description chosen by intWorm, then replays it as
' sketches and features in a new part. Control runs top to bottom through these stages: base body;
' tooth cut (extrude, helical, loft, sweep or helix); tooth pattern and mirror; hub and bore
' revolves; keyway; then joined parts and an internal-spline bore, each of which gets its own
' configuration. Feat1, vSketchDrawing and vExtrudeFeatColl carry state between the steps. The
' module-level objCAD, swConfigMgr, swConfig and objCustPropMgr are assigned here and reused by
' later configuration steps, and SaveStates must run before RestoreStates.
Imports System.IO.File
Imports System.Reflection
Imports SldWorks
Imports SWFlavors
Imports SwCommands
Imports SwConst


Partial Module CadRoutines

#Region " Part Constructions "

    ''' <summary>
    ''' Returns False in three cases: the CAD session is missing (release builds only), no part
    ''' document can be started, or SaveStates fails. Otherwise it returns True, or the SaveCadPart
    ''' result when strSaveName is non-empty. myAP is passed to the set's PartCAD builders and is
    ''' also the loop variable for joined objects further down, so after that loop it holds the last
    ''' joined item.
    ''' </summary>
    Public Function CreatePartInCad(S As Object, myAP As AssyPosition, strSaveName As String, intWorm As Short) As Boolean

        Dim Part1 As SldWorks.PartDoc
        Dim Feat1 As SldWorks.Feature = Nothing
        Dim BaseFeat As SldWorks.Feature
        Dim vFeat1 As Object
        Dim vPlane As Object

        Dim vAxis As Object
        Dim vSketchDrawing As Object
        Dim Success As Boolean
        Dim AngSide1 As Double
        Dim AngSide2 As Double
        Dim pFeat As PartFeaturesALL
        Dim ScaleFactor As Double
        Dim intUnitSystem As Short
        Dim defaultUnitSystem As Integer
        Dim SketchName1 As Object
        Dim PlaneArray(,) As Double
        Dim blnFrontToothSketch As Boolean
        Dim vCosmeticThreadFeat As Object
        Dim strPartNumber As String = ""
        ' Holds the tooth feature or features that the pattern step copies. Each tooth-building
        ' step below clears or replaces it, so the last step that ran decides what is patterned.
        ' Collection indexing starts at 1.
        Dim vExtrudeFeatColl As New Collection
        Dim blnGuideCurve As Boolean
        Dim varAllLoftSketches As Collection
        Dim sketchToSense As String

        'Validate solidworks is running
        objCAD = GetCAD()
#If Not Debug Then
        ' This check is compiled only when Debug is not defined, so debug builds carry on with
        ' whatever GetCAD returned.
        If objCAD Is Nothing Then
            MessageBox.Show(Default1.objOptions.CAD_Version.ToString & " was not started. See the options to select a different SOLIDWORKS version.", "GearTrax", MessageBoxButtons.OK)
            Return False
        End If
#End If

        'Part Obtained Here
        pFeat = Nothing
        ' intWorm picks the builder that fills pFeat: 0 PartCAD, 1 PartCADGear, 3 PartCADhobb, 2
        ' PartCADworm, 10 and 11 the ACME nut and screw, 12 to 15 the cycloidal builders. Any
        ' other value leaves pFeat Nothing, and the first later read of pFeat members fails.
        ' strPartNumber becomes the label handed to ProcessCustomProperty; cases 0 and 3 leave it
        ' empty.
        Select Case intWorm
            Case 0
                pFeat = S.PartCAD(myAP, False) 'The worm can not be a double enveloping worm gear so false is passed
                strPartNumber = ""

            Case 1
                pFeat = S.PartCADGear(myAP)
                strPartNumber = "Gear"

            Case 3
                pFeat = S.PartCADhobb()

            Case 2
                pFeat = S.PartCADworm()
                strPartNumber = "Worm"

            Case 10
                ' These casts require S to be an ACMEScrewThreadSet for codes 10 and 11 and a
                ' CycloidalSet for codes 12 to 15; any other type throws InvalidCastException.
                pFeat = CType(S, ACMEScrewThreadSet).PartCADNut
                strPartNumber = "Nut"

            Case 11
                pFeat = CType(S, ACMEScrewThreadSet).PartCADScrew
                strPartNumber = "Screw"
            Case 12
                pFeat = CType(S, CycloidalSet).PartCADLobes(myAP, False)
                strPartNumber = "Lobes"
            Case 13
                pFeat = CType(S, CycloidalSet).PartCADPins(myAP, False)
                strPartNumber = "Pins"
            Case 14
                pFeat = CType(S, CycloidalSet).PartCADLobesINT(myAP, False)
                strPartNumber = "Internal"

            Case 15
                pFeat = CType(S, CycloidalSet).PartCAD(myAP, False)
                strPartNumber = "External"
        End Select


        'SCALE FACTOR
        ScaleFactor = CadScale(S, CadUnits.ciM)

        ' ScaleFactor, taken from CadScale with CadUnits.ciM, is passed to every sketch and
        ' feature helper and multiplies the plane offsets below. defaultUnitSystem is the set's
        ' unit code and is used only to pick the document's display units.
        intUnitSystem = 1
        defaultUnitSystem = S.Units
        vSketchDrawing = Nothing


        'Start New Part
        Select Case intWorm
            ' Both branches make the same call with the set's length-unit name, so intWorm does
            ' not change how the document is started.
            Case 0
                Part1 = CadRoutines.StartNewPart(objCAD, S.LengthUnits.ToString())
            Case Else
                Part1 = CadRoutines.StartNewPart(objCAD, S.LengthUnits.ToString())
        End Select

        'End Subroutine if Part1 is nothing
        If Part1 Is Nothing = True Then
            ' This return happens before SaveStates, so nothing needs restoring on this path.
            MessageBox.Show("Cannot start a new part document in CAD. Reducing the number of open CAD documents and try again.", "GearTrax", MessageBoxButtons.OK)
            Return False
        End If

        'SET VIEW TO ISO VIEW
        CadRoutines.SetToIsometricView()
        ' The view and rendering mode are set before any geometry is drawn.
        CadRoutines.SetToHiddenEdgeRendering()

        'Create Configuration and Custom Properties
        swConfigMgr = Part1.ConfigurationManager
        ' Adds a configuration whose parent is "Default", with alternate name S.strName plus ".a".
        ' The active configuration is then read back, so objCustPropMgr belongs to whichever
        ' configuration is active afterwards.
        swConfig = swConfigMgr.AddConfiguration("GearTrax", "Created by GearTrax", S.strName & ".a", 0, "Default", "This configuration is used for annotating the individual component.")

        swConfig = swConfigMgr.ActiveConfiguration
        Try
            ' A failure here only shows a message. objCustPropMgr keeps its previous value and the
            ' build continues.
            objCustPropMgr = swConfig.CustomPropertyManager
        Catch ex As Exception
            MessageBox.Show("Error starting the CustomPropertyManager.", "GearTrax", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        End Try

        'MAKE PART INVISIBLE IF WORM FROM TEETH FORMING METHOD
        CadRoutines.SaveStates(objCAD, Part1, Success)
        ' SaveStates reports through Success, and on failure the function returns before any
        ' geometry is created. From here the flow reaches RestoreStates near the end unless an
        ' exception escapes.
        If Success = False Then
            MessageBox.Show("CAD could not be started.")
            Return False
        End If

        ' Code 0 sets inches and code 1 sets millimetres; any other code leaves the document's
        ' units unchanged.
        Select Case defaultUnitSystem
            Case 0
                Part1.SetUnits(CInt(SwConst.swLengthUnit_e.swINCHES), intUnitSystem, 4, 4, False)
            Case 1
                Part1.SetUnits(CInt(SwConst.swLengthUnit_e.swMM), intUnitSystem, 4, 2, False)
        End Select

        'CREATE AXIS
        vAxis = CadRoutines.CreateCadAxisAt00(Part1, pFeat.Pattern.Plane)

        ' vAxis, built on the pattern's plane, is the reference for every circular and linear
        ' pattern later, including those of joined parts and the spline bore. The extruded base
        ' body is built only when its entities exist, using Depth1, Depth2 and the side code
        ' intSideSE.
        If pFeat.SketchExtrudeBase.SketchCI.Entities IsNot Nothing Then
            Feat1 = CadRoutines.DrawSketch(Part1, pFeat.SketchExtrudeBase.SketchCI.Entities, pFeat.SketchExtrudeBase.SketchCI.Plane, Nothing, vSketchDrawing, pFeat.SketchExtrudeBase.SketchCI.SketchName, pFeat.SketchRevolveBase.Axis, ScaleFactor, 0, False)
            BaseFeat = CadRoutines.ExtrudeSketchCI(Part1, Feat1, False, False, pFeat.SketchExtrudeBase.Depth1, pFeat.SketchExtrudeBase.Depth2, ScaleFactor, pFeat.SketchExtrudeBase.Name, pFeat.SketchExtrudeBase.intSideSE)
        End If

        ' The revolved base body passes vSketchDrawing to RevolveSketchCI after DrawSketch has
        ' received it. A part may get an extruded base, a revolved base, both, or neither.
        If pFeat.SketchRevolveBase.SketchCI.Entities IsNot Nothing Then
            Feat1 = CadRoutines.DrawSketch(Part1, pFeat.SketchRevolveBase.SketchCI.Entities, pFeat.SketchRevolveBase.SketchCI.Plane, Nothing, vSketchDrawing, pFeat.SketchRevolveBase.SketchCI.SketchName, pFeat.SketchRevolveBase.Axis, ScaleFactor, 0, False)

            CadRoutines.RevolveSketchCI(Part1, Feat1, vSketchDrawing, pFeat.SketchRevolveBase.Degrees, pFeat.SketchRevolveBase.Name, pFeat.SketchRevolveBase.IsCut)

        End If

        If pFeat.SketchExtrudeTooth IsNot Nothing Then
            blnFrontToothSketch = False
            If TypeOf S Is SplineInternal Then blnFrontToothSketch = True
            ' The single-line nested If tests the ring type only when S is a Spur, so the cast
            ' cannot fail. Internal splines and internal spurs set the last DrawSketch flag to
            ' True; every other set leaves it False.
            If TypeOf S Is Spur Then If CType(S, Spur).External_Internal_Rack = Spur.ExternalInternalRack.Internal Then blnFrontToothSketch = True
            Feat1 = CadRoutines.DrawSketch(Part1, pFeat.SketchExtrudeTooth.SketchCI.Entities, pFeat.SketchExtrudeTooth.SketchCI.Plane, Nothing, vSketchDrawing, pFeat.SketchExtrudeTooth.SketchCI.SketchName, Nothing, ScaleFactor, 0, blnFrontToothSketch)
            If Feat1 IsNot Nothing Then
                ' The tooth extrude replaces vExtrudeFeatColl only when both the sketch and the
                ' feature were created; otherwise any earlier contents stay.
                vFeat1 = CadRoutines.ExtrudeSketchCI(Part1, Feat1, pFeat.SketchExtrudeTooth.IsCut, False, pFeat.SketchExtrudeTooth.Depth1, pFeat.SketchExtrudeTooth.Depth2, ScaleFactor, pFeat.SketchExtrudeTooth.Name, pFeat.SketchExtrudeTooth.intSideSE)
                'GET THE EXTRUSE FROM THE VFEAT111.NAME
                If vFeat1 IsNot Nothing Then
                    vExtrudeFeatColl.Clear()
                    vExtrudeFeatColl.Add(vFeat1, Nothing)
                End If
            End If
        End If

        ' An empty CutName marks the rack tooth as unused. VB compares Nothing as equal to "", so
        ' a missing name also skips this block.
        If pFeat.HelicalRackTooth.CutName <> "" Then
            With pFeat.HelicalRackTooth
                vPlane = Nothing

                ' A helix angle of zero keeps vPlane Nothing, so the sketch goes on plane code 0.
                ' A non-zero angle builds a plane tilted from Top about an axis on the Right
                ' plane; FlipPlaneDirection chooses the left-hand tilt instead of the right-hand
                ' one.
                If .dblHelixAngle <> 0 Then
                    Dim vRackAxis As Object = CadRoutines.CreateCadAxisAt00(Part1, PartFeaturesALL.PlanesCI.Right)
                    If pFeat.HelicalRackTooth.FlipPlaneDirection = False Then
                        vPlane = CadRoutines.CreatePlaneAtAngle(Part1, vRackAxis, PartFeaturesALL.PlanesCI.Top, .dblHelixAngle, HelixDirection.Right_Hand)
                    Else
                        vPlane = CadRoutines.CreatePlaneAtAngle(Part1, vRackAxis, PartFeaturesALL.PlanesCI.Top, .dblHelixAngle, HelixDirection.Left_Hand)
                    End If
                End If

                ' The sketch is closed before extruding. Both directions use dblHelixDepth with
                ' side code 1, so the cut runs the same depth each way.
                Dim vRackSketch As Object = CadRoutines.DrawSketch(Part1, .SketchCI.Entities, 0, vPlane, Nothing, .SketchName, Nothing, ScaleFactor, 0, False)
                CadRoutines.DeactivateSketch(Part1)
                vFeat1 = CadRoutines.ExtrudeSketchCI(Part1, vRackSketch, .IsCut, False, .dblHelixDepth, .dblHelixDepth, ScaleFactor, .CutName, 1)
                If vFeat1 IsNot Nothing Then
                    vExtrudeFeatColl.Clear()
                    vExtrudeFeatColl.Add(vFeat1, Nothing)
                End If
            End With
        End If

        If pFeat.HelicalGearTooth.CutName <> "" Then
            With pFeat.HelicalGearTooth
                SketchName1 = Nothing
                ' SketchName1, reset to Nothing first, is passed to CreateHelix and then used as
                ' the plane reference of the tooth sketch. Element 1 of the array CreateHelix
                ' returns is kept as the helix for InsertHelixCut.
                vCosmeticThreadFeat = CadRoutines.CreateHelix(Part1, Feat1, .dblHelixDiameter, .dblYc, 1, .StartPlane, .dblPlaneOffset, .HelixPlane, .HelixPlaneName, .dblWormLead, .Reversed, .Clockwise, .FlipPlaneDirection, .SketchName, .HelixName, SketchName1, ScaleFactor)(1)
                Feat1 = CadRoutines.DrawSketch(Part1, .SketchCI.Entities, .SketchCI.Plane, SketchName1, Nothing, .SketchCI.SketchName, Nothing, ScaleFactor, 0, False)
                CadRoutines.DeactivateSketch(Part1)
                ' InsertHelixCut returns a new collection, which replaces vExtrudeFeatColl rather
                ' than adding to it.
                vExtrudeFeatColl = CadRoutines.InsertHelixCut(Part1, Feat1, vCosmeticThreadFeat, .CutName, True)
            End With
        End If

        ' Allocates one row per loft section with three columns; for example, intSketches = 3
        ' gives indexes 0..2 by 0..2. A row whose first entity is not a SplineCI stays zero
        ' because the cast error is swallowed.
        ReDim PlaneArray(pFeat.SketchLoftTooth.intSketches - 1, 2)
        If pFeat.SketchLoftTooth.Sketch(0) IsNot Nothing Then
            ' Worm gears (intWorm 1) cut by the cavity method skip the whole loft and jump to
            ' label 5, the sweep check.
            If intWorm = 1 And pFeat.WormWheelCutMethod = PartFeaturesALL.WormWheelCutType.Cavity Then GoTo 5

            varAllLoftSketches = New Collection

            Dim vWormGearToothByWormAxis As Object = Nothing

            ' Each section sketch goes on one of three plane kinds: a plane rotated about a
            ' worm-axis reference, the Front plane when the offset rounds to zero, or a new plane
            ' offset from Offsetplane. The spline's DB(0) and DB(1), plus a third value, are
            ' recorded in PlaneArray for the guide curve.
            For i As Short = 0 To pFeat.SketchLoftTooth.intSketches - 1
                With pFeat.SketchLoftTooth
                    If .Sketch(i).Plane = PartFeaturesALL.PlanesCI.WormGearToothByWormAxis Then

                        If vWormGearToothByWormAxis Is Nothing Then
                            ' The worm-axis reference is created on the first section that needs
                            ' it and reused for the rest, so only one such axis is added.
                            vWormGearToothByWormAxis = CreateCadAxisAtWorm(Part1, .dblWormAxisDist, ScaleFactor)
                        End If

                        Dim vPlane1 As Object = CadRoutines.CreatePlaneAtAngle(Part1, vWormGearToothByWormAxis, PartFeaturesALL.PlanesCI.Top, .Sketch(i).dblPlaneAngle, HelixDirection.Right_Hand)

                        Dim SketchAllLoft1 As Object = CadRoutines.DrawSketch(Part1, .Sketch(i).Entities, PartFeaturesALL.PlanesCI.Origin, vPlane1, vSketchDrawing, .Sketch(i).SketchName, Nothing, ScaleFactor, 0, False)

                        Dim tempColl44 As Collection = .Sketch(i).Entities
                        Dim objSpline As SplineCI
                        Try
                            objSpline = CType(tempColl44(1), SplineCI)
                            ' In this branch the third column comes from the spline's own DB(2).
                            PlaneArray(i, 0) = objSpline.DB(0)
                            PlaneArray(i, 1) = objSpline.DB(1)
                            PlaneArray(i, 2) = objSpline.DB(2)
                        Catch ex12 As Exception
                        End Try

                        varAllLoftSketches.Add(SketchAllLoft1, Nothing)
                        CadRoutines.DeactivateSketch(Part1)
                    Else

                        ' Offsets are rounded to four places first. For example, 0.00004 counts as
                        ' zero, so that section lands on Front with a third column of 0.
                        If Math.Round(.dblPlaneOffset(i), 4) = 0 Then
                            'do the circle of least confusion
                            Dim SketchAllLoft1 As Object = CadRoutines.DrawSketch(Part1, .Sketch(i).Entities, PartFeaturesALL.PlanesCI.Front, Nothing, vSketchDrawing, .Sketch(i).SketchName, Nothing, ScaleFactor, 0, False)

                            Dim tempColl44 As Collection = .Sketch(i).Entities

                            Dim objSpline As SplineCI
                            Try
                                objSpline = CType(tempColl44(1), SplineCI)
                                PlaneArray(i, 0) = objSpline.DB(0)
                                PlaneArray(i, 1) = objSpline.DB(1)
                                PlaneArray(i, 2) = 0
                            Catch ex12 As Exception
                            End Try

                            varAllLoftSketches.Add(SketchAllLoft1, Nothing)
                        Else

                            ' Builds a plane named ToothPlane plus the index (for example
                            ' ToothPlane2 when i = 2) at dblPlaneOffset(i) times ScaleFactor. The
                            ' third column stores the unscaled offset.
                            Dim vPlane1 As Object = CadRoutines.GetPlaneObjectByName(Part1, CadRoutines.strPlane(Part1, CType(.Offsetplane, Short)))
                            Dim varPlane1 As Object = CreatePlaneAtOffset(Part1, vPlane1, PartFeaturesALL.PlanesCI.Origin, .dblPlaneOffset(i) * ScaleFactor, .blnPlaneDirection(i), "ToothPlane" & i.ToString)
                            Dim SketchAllLoft1 As Object = CadRoutines.DrawSketch(Part1, .Sketch(i).Entities, PartFeaturesALL.PlanesCI.Origin, varPlane1, vSketchDrawing, .Sketch(i).SketchName, Nothing, ScaleFactor, 0, False)

                            Dim tempColl44 As Collection = .Sketch(i).Entities
                            Dim objSpline As SplineCI
                            Try
                                objSpline = CType(tempColl44(1), SplineCI)
                                PlaneArray(i, 0) = objSpline.DB(0)
                                PlaneArray(i, 1) = objSpline.DB(1)
                                PlaneArray(i, 2) = .dblPlaneOffset(i)
                            Catch ex12 As Exception
                            End Try

                            varAllLoftSketches.Add(SketchAllLoft1, Nothing)

                        End If
                        ' This deactivation covers both non-worm-axis branches; the worm-axis
                        ' branch closes its own sketch.
                        CadRoutines.DeactivateSketch(Part1)
                    End If
                End With
            Next i
            CadRoutines.DeactivateSketch(Part1)
            ' The loft replaces earlier tooth features: the collection is cleared and the loft
            ' becomes its only item.
            vExtrudeFeatColl.Clear()

            ' Select Case True with only a Case Else always runs its body.
            Select Case True

                Case Else

                    ' When CreateGuideCurve reports success, the loft is told to use the sketch
                    ' named GuideCurve; otherwise an empty name is passed.
                    blnGuideCurve = CreateGuideCurve(Part1, PlaneArray, ScaleFactor, "GuideCurve")

                    sketchToSense = ""
                    If blnGuideCurve Then sketchToSense = "GuideCurve"
                    vExtrudeFeatColl.Add(CadRoutines.InsertLoft(Part1, varAllLoftSketches, pFeat.SketchLoftTooth.Name, pFeat.SketchLoftTooth.IsCut, sketchToSense), Nothing)

            End Select

        End If
5:      If pFeat.Sweep.Name = "" Then GoTo 6
        ' Runs only when Sweep has a name. Label 5 is also the target of the cavity-method skip
        ' above, so those worm gears still reach this check.
        Call CreateCompleteBevelToothCut(pFeat, Part1, ScaleFactor, vExtrudeFeatColl)

6:      If pFeat.WormHelix.HelixName <> "" Then
            ' For the worm thread, the helix uses intWormThreads starts and a Yc of 0, and the
            ' thread profile is cut along it, replacing vExtrudeFeatColl. When there is no worm
            ' helix but GuideCurveSet has a name, the double-enveloping cut is built instead; the
            ' two never both run.
            With pFeat.WormHelix
                vPlane = Nothing
                vCosmeticThreadFeat = CreateHelix(Part1, Feat1, .dblHelixDiameter, 0, .intWormThreads, .StartPlane, .dblPlaneOffset, PartFeaturesALL.PlanesCI.WormHelixPlane, .HelixPlaneName, .dblWormLead, .Reversed, .Clockwise, .FlipPlaneDirection, .SketchName, .HelixName, vPlane, ScaleFactor)(1)
                Feat1 = CadRoutines.DrawSketch(Part1, .SketchCI.Entities, .SketchCI.Plane, Nothing, Nothing, .SketchCI.SketchName, Nothing, ScaleFactor, 0, False)
                CadRoutines.DeactivateSketch(Part1)
                vExtrudeFeatColl = CadRoutines.InsertHelixCut(Part1, Feat1, vCosmeticThreadFeat, .CutName, .IsCut)
            End With
        ElseIf pFeat.GuideCurveSet.Name <> "" Then 'The WormGear is a double enveloping gear type
            vExtrudeFeatColl = CadRoutines.CreateDoubleEnvelopingToothCut(objCAD, Part1, pFeat.GuideCurveSet, ScaleFactor, 0)
        End If

7:      If pFeat.WormGearHelix.HelixName <> "" Then
            With pFeat.WormGearHelix
                ' Unlike the worm thread above, the worm-gear helix uses dblYc. Its profile sits
                ' on a new plane, named ToothPlaneName, offset by dblYc times ScaleFactor from
                ' ToothStartPlane. New Object fills the argument that took SketchName1 or vPlane
                ' in the other CreateHelix calls.
                vCosmeticThreadFeat = CreateHelix(Part1, Feat1, .dblHelixDiameter, .dblYc, .intWormThreads, .StartPlane, .dblPlaneOffset, PartFeaturesALL.PlanesCI.WormHelixPlane, .HelixPlaneName, .dblWormLead, .Reversed, .Clockwise, .FlipPlaneDirection, .SketchName, .HelixName, New Object, ScaleFactor)(1)
                Dim WormGearPlane1 As Object = CadRoutines.GetPlaneObjectByName(Part1, CadRoutines.strPlane(Part1, .ToothStartPlane))
                WormGearPlane1 = CreatePlaneAtOffset(Part1, WormGearPlane1, PartFeaturesALL.PlanesCI.Origin, .dblYc * ScaleFactor, False, .ToothPlaneName)
                Feat1 = CadRoutines.DrawSketch(Part1, .SketchCI.Entities, .SketchCI.Plane, WormGearPlane1, Nothing, .SketchCI.SketchName, Nothing, ScaleFactor, 0, False)
                CadRoutines.DeactivateSketch(Part1)
                vExtrudeFeatColl = CadRoutines.InsertHelixCut(Part1, Feat1, vCosmeticThreadFeat, .CutName, True)
            End With
        End If

8:      If vExtrudeFeatColl Is Nothing = False Then
            ' Patterning runs only when some tooth step left at least one feature. Item 1's name
            ' identifies the seed, and the whole collection is passed.
            If vExtrudeFeatColl.Count > 0 Then
                Dim objectModel As New Object
                If pFeat.Pattern.PatternType = EntitiesCI.PatternType.Circular Then
                    Try
                        ' A pattern failure is reported and the build continues with the
                        ' unpatterned tooth.
                        CadRoutines.PatternCircularCI(objCAD, Part1, vExtrudeFeatColl(1).Name, vExtrudeFeatColl, vAxis.Name, vAxis, pFeat.Pattern.TeethToPattern, pFeat.Pattern.TeethToPatternGoNoGoSector, pFeat.Pattern.RepeatIncrement, pFeat.Pattern.Name, pFeat.Pattern.blnGeoPattern, 0.1)
                    Catch ex As Exception
                        MessageBox.Show("The circular pattern could not be created.", "GearTrax", MessageBoxButtons.OK)
                    End Try

                ElseIf pFeat.Pattern.PatternType = EntitiesCI.PatternType.Linear Then

                    Try
                        ' RepeatIncrement is multiplied by 0.0254, the inch-to-metre factor,
                        ' regardless of ScaleFactor; for example, 0.5 becomes 0.0127.
                        PatternLinearCI(objCAD, Part1, vExtrudeFeatColl(1).Name, vExtrudeFeatColl, vAxis.Name, vAxis, pFeat.Pattern.TeethToPattern, pFeat.Pattern.RepeatIncrement * 0.0254#, pFeat.Pattern.Name)
                    Catch ex As Exception
                        MessageBox.Show("The linear pattern could not be created.", "GearTrax", MessageBoxButtons.OK)
                    End Try

                End If

            End If
            ' The mirror sits outside the Count check, so it runs whenever the collection exists
            ' and blnCreate is set. Order matters: the second call mirrors the feature Mirror1
            ' that the first call created, across Plane2.
            If pFeat.MirrorDouble.blnCreate Then
                CadRoutines.MirrorCI(objCAD, Part1, "TeethCutExtrude", pFeat.MirrorDouble.Plane1, "Mirror1")
                CadRoutines.MirrorCI(objCAD, Part1, "Mirror1", pFeat.MirrorDouble.Plane2, "Mirror2")
            End If
        End If

10:     'Revolve the part
        ' Each hub revolve is drawn about the base revolve axis. It is revolved only if both the
        ' sketch and vSketchDrawing exist; HubRevolve2 follows HubRevolve1 using the same shared
        ' reference.
        Feat1 = CadRoutines.DrawSketch(Part1, pFeat.HubRevolve1.SketchCI.Entities, pFeat.HubRevolve1.SketchCI.Plane, Nothing, vSketchDrawing, pFeat.HubRevolve1.SketchCI.SketchName, pFeat.SketchRevolveBase.Axis, ScaleFactor, 0, False)
        If Feat1 IsNot Nothing Then
            If vSketchDrawing IsNot Nothing Then
                CadRoutines.RevolveSketchCI(Part1, Feat1, vSketchDrawing, pFeat.HubRevolve1.Degrees, pFeat.HubRevolve1.Name, pFeat.HubRevolve1.IsCut)
            End If
        End If

        Feat1 = CadRoutines.DrawSketch(Part1, pFeat.HubRevolve2.SketchCI.Entities, pFeat.HubRevolve2.SketchCI.Plane, Nothing, vSketchDrawing, pFeat.HubRevolve2.SketchCI.SketchName, pFeat.SketchRevolveBase.Axis, ScaleFactor, 0, False)
        If Feat1 IsNot Nothing Then
            If vSketchDrawing IsNot Nothing Then
                CadRoutines.RevolveSketchCI(Part1, Feat1, vSketchDrawing, pFeat.HubRevolve2.Degrees, pFeat.HubRevolve2.Name, pFeat.HubRevolve2.IsCut)
            End If
        End If

        ' The taper bore uses its own axis and runs only when its entity collection is non-empty.
        If pFeat.TaperBoreRevolve.SketchCI.Entities Is Nothing = False Then
            If pFeat.TaperBoreRevolve.SketchCI.Entities.Count > 0 Then
                Feat1 = CadRoutines.DrawSketch(Part1, pFeat.TaperBoreRevolve.SketchCI.Entities, pFeat.TaperBoreRevolve.SketchCI.Plane, Nothing, vSketchDrawing, pFeat.TaperBoreRevolve.SketchCI.SketchName, pFeat.TaperBoreRevolve.Axis, ScaleFactor, 0, False)
                If Feat1 IsNot Nothing = True Then
                    If vSketchDrawing IsNot Nothing Then
                        CadRoutines.RevolveSketchCI(Part1, Feat1, vSketchDrawing, pFeat.TaperBoreRevolve.Degrees, pFeat.TaperBoreRevolve.Name, pFeat.TaperBoreRevolve.IsCut)
                    End If
                End If
            End If
        End If

        If pFeat.Keyway.SketchCI.Entities Is Nothing = False Then
            If pFeat.Keyway.SketchCI.Entities.Count > 0 Then
                Feat1 = CadRoutines.DrawSketch(Part1, pFeat.Keyway.SketchCI.Entities, pFeat.Keyway.SketchCI.Plane, Nothing, Nothing, pFeat.Keyway.SketchCI.SketchName, Nothing, ScaleFactor, 0, False)
                ' With both depths zero, the fourth argument becomes True and no depths are
                ' passed; otherwise the given depths are extruded with side code 1.
                If pFeat.Keyway.Depth1 = 0 And pFeat.Keyway.Depth2 = 0 Then
                    vFeat1 = CadRoutines.ExtrudeSketchCI(Part1, Feat1, pFeat.Keyway.IsCut, True, Nothing, Nothing, ScaleFactor, pFeat.Keyway.Name, 1)
                Else
                    vFeat1 = CadRoutines.ExtrudeSketchCI(Part1, Feat1, pFeat.Keyway.IsCut, False, pFeat.Keyway.Depth1, pFeat.Keyway.Depth2, ScaleFactor, pFeat.Keyway.Name, 1)
                End If
            End If
        End If

        ' The auxiliary sketch is only drawn and closed; no feature is built from it.
        If pFeat.AuxiliarySketch.SketchCI.Entities IsNot Nothing Then
            Feat1 = CadRoutines.DrawSketch(Part1, pFeat.AuxiliarySketch.SketchCI.Entities, pFeat.AuxiliarySketch.SketchCI.Plane, Nothing, Nothing, pFeat.AuxiliarySketch.SketchCI.SketchName, Nothing, ScaleFactor, 0, False)
            CadRoutines.DeactivateSketch(Part1)
        End If

        'Attach the custom property to the new Part
        CadRoutines.ProcessCustomProperty(S, Part1, "", strPartNumber, "New")

        'Create the joined parts and link them with the gear
        If pFeat.colJoinedObjects IsNot Nothing Then

            ' Each joined object is rebuilt from its own PartCAD data in this same document: body,
            ' tooth cut, pattern, optional auxiliary sketch, a configuration linked to its parent,
            ' and its custom properties. Using myAP as the loop variable overwrites the parameter.
            For Each myAP In pFeat.colJoinedObjects
                Dim JoinedObj1 As Object = myAP.objComponent
                Dim pFeat1 As PartFeaturesALL = JoinedObj1.PartCAD(myAP, False)
                Feat1 = CadRoutines.DrawSketch(Part1, pFeat1.SketchRevolveBase.SketchCI.Entities, pFeat1.SketchRevolveBase.SketchCI.Plane, Nothing, vSketchDrawing, pFeat1.SketchRevolveBase.SketchCI.SketchName, pFeat1.SketchRevolveBase.Axis, ScaleFactor, 0, False)
                ' With no vSketchDrawing, the body is extruded half its depth each way (Depth 1.0
                ' gives 0.5 per side before ScaleFactor); otherwise it is revolved.
                If vSketchDrawing Is Nothing Then
                    BaseFeat = CadRoutines.ExtrudeSketchCI(Part1, Feat1, False, False, pFeat1.SketchRevolveBase.Depth / 2, pFeat1.SketchRevolveBase.Depth / 2, ScaleFactor, pFeat1.SketchRevolveBase.Name, 1)
                Else
                    CadRoutines.RevolveSketchCI(Part1, Feat1, vSketchDrawing, pFeat1.SketchRevolveBase.Degrees, pFeat1.SketchRevolveBase.Name, pFeat1.SketchRevolveBase.IsCut)
                End If

                'Create extrude cut in joined object
                Dim vOffsetPlane As Object = Nothing
                If pFeat.SketchExtrudeTooth IsNot Nothing Then
                    ' A zero offset draws on the sketch's own plane. Otherwise a plane named
                    ' OffsetPlane plus PartName is offset by Offset times ScaleFactor, flipped by
                    ' the sign of Offset, and kept in vOffsetPlane for the auxiliary sketch below.
                    If pFeat1.SketchExtrudeTooth.Offset = 0 Then
                        Feat1 = CadRoutines.DrawSketch(Part1, pFeat1.SketchExtrudeTooth.SketchCI.Entities, pFeat1.SketchExtrudeTooth.SketchCI.Plane, Nothing, vSketchDrawing, pFeat.SketchExtrudeTooth.SketchCI.SketchName, Nothing, ScaleFactor, 0, False)
                    Else
                        Dim vPlane1 As Object = CadRoutines.GetPlaneObjectByName(Part1, CadRoutines.strPlane(Part1, CType(pFeat1.SketchExtrudeTooth.SketchCI.Plane, Short)))
                        vOffsetPlane = CadRoutines.CreatePlaneAtOffset(Part1, vPlane1, PartFeaturesALL.PlanesCI.Origin, pFeat1.SketchExtrudeTooth.Offset * ScaleFactor, (pFeat1.SketchExtrudeTooth.Offset > 0), "OffsetPlane" & pFeat1.PartName)
                        Feat1 = CadRoutines.DrawSketch(Part1, pFeat1.SketchExtrudeTooth.SketchCI.Entities, PartFeaturesALL.PlanesCI.Origin, vOffsetPlane, vSketchDrawing, pFeat1.SketchExtrudeTooth.SketchCI.SketchName, Nothing, ScaleFactor, 0, False)

                    End If
                    vExtrudeFeatColl.Clear()
                    ' The joined tooth always extrudes as a cut (third argument True), and it
                    ' replaces vExtrudeFeatColl.
                    vExtrudeFeatColl.Add(CadRoutines.ExtrudeSketchCI(Part1, Feat1, True, False, pFeat1.SketchExtrudeTooth.Depth1, pFeat1.SketchExtrudeTooth.Depth2, ScaleFactor, pFeat1.SketchExtrudeTooth.Name, 1), Nothing)
                End If

                If vExtrudeFeatColl.Count > 0 Then
                    If pFeat1.Pattern.PatternType = EntitiesCI.PatternType.Circular Then
                        Try
                            ' Joined-part circular patterns pass True and the scaled pattern
                            ' radius. A failure here shows a message.
                            CadRoutines.PatternCircularCI(objCAD, Part1, vExtrudeFeatColl(1).Name, vExtrudeFeatColl, vAxis.Name, vAxis, pFeat1.Pattern.TeethToPattern, pFeat1.Pattern.TeethToPatternGoNoGoSector, pFeat1.Pattern.RepeatIncrement, pFeat1.Pattern.Name, True, pFeat1.Pattern.dblPatternRadius * ScaleFactor)
                        Catch ex As Exception
                            MessageBox.Show("The circular pattern could not be created.", "GearTrax", MessageBoxButtons.OK)
                        End Try
                    ElseIf pFeat1.Pattern.PatternType = EntitiesCI.PatternType.Linear Then
                        ' The linear increment uses the same 0.0254 factor as the main pattern.
                        CadRoutines.PatternLinearCI(objCAD, Part1, vExtrudeFeatColl(1).Name, vExtrudeFeatColl, vAxis.Name, vAxis, pFeat1.Pattern.TeethToPattern, pFeat1.Pattern.RepeatIncrement * 0.0254#, pFeat1.Pattern.Name)
                    End If
                End If

                If myAP.intMateType = MateType.Joined_Part_Side_1 Then
                    ' The bore length for the joined side is the absolute tooth offset plus half
                    ' the joined face width; for example, offset -0.25 and face width 1.0 give
                    ' 0.75. It is applied to the bore sketch after the loop, multiplied by
                    ' ScaleFactor.
                    AngSide1 = Math.Abs(pFeat1.SketchExtrudeTooth.Offset) + (JoinedObj1.dblFaceWidth / 2)
                ElseIf myAP.intMateType = MateType.Joined_Part_Side_2 Then
                    AngSide2 = Math.Abs(pFeat1.SketchExtrudeTooth.Offset) + (JoinedObj1.dblFaceWidth / 2)
                End If

                If pFeat1.AuxiliarySketch.SketchCI.Entities IsNot Nothing Then
                    Feat1 = CadRoutines.DrawSketch(Part1, pFeat1.AuxiliarySketch.SketchCI.Entities, 0, vOffsetPlane, Nothing, pFeat1.AuxiliarySketch.SketchCI.SketchName, Nothing, ScaleFactor, 0, False)
                    CadRoutines.DeactivateSketch(Part1)
                End If

                'CREATE CONFIGURATION
                swConfig = Part1.AddConfiguration3(pFeat1.PartName, "Created by GearTrax", pFeat1.PartName & ".a", SwConst.swConfigurationOptions2_e.swConfigOption_LinkToParent)
                ' Reads the active configuration after adding the linked one, so the property
                ' manager and ProcessCustomProperty below act on whichever configuration is then
                ' active.
                swConfig = swConfigMgr.ActiveConfiguration
                CadRoutines.objCustPropMgr = swConfig.CustomPropertyManager


                'Attach the custom property to the new Part
                CadRoutines.ProcessCustomProperty(JoinedObj1, Part1, "", "", "New")

            Next myAP


        End If

        ' An internal-spline bore gets its own PartCAD data and its own ScaleFactor1. It is called
        ' with myAP, which after the joined-object loop holds the last joined item.
        If pFeat.objBore IsNot Nothing Then
            If TypeOf pFeat.objBore Is SplineInternal Then
                Dim SplineInternal1 As SplineInternal = pFeat.objBore
                Dim pFeat1 As PartFeaturesALL = SplineInternal1.PartCAD(myAP, False)
                Dim ScaleFactor1 As Double = CadScale(SplineInternal1, CadUnits.ciM)

                swConfig = Part1.AddConfiguration3(pFeat1.PartName, "Created by GearTrax", pFeat1.PartName & ".a", 0)
                swConfig = swConfigMgr.ActiveConfiguration
                CadRoutines.objCustPropMgr = swConfig.CustomPropertyManager

                If pFeat1.SketchExtrudeTooth IsNot Nothing Then
                    Feat1 = CadRoutines.DrawSketch(Part1, pFeat1.SketchExtrudeTooth.SketchCI.Entities, pFeat1.SketchExtrudeTooth.SketchCI.Plane, Nothing, vSketchDrawing, pFeat1.SketchExtrudeTooth.SketchCI.SketchName, Nothing, ScaleFactor1, 0, False)

                    If Feat1 IsNot Nothing Then
                        vExtrudeFeatColl.Clear()
                        ' The spline bore tooth extrudes as a cut with the fourth argument True
                        ' and side code 2.
                        vExtrudeFeatColl.Add(CadRoutines.ExtrudeSketchCI(Part1, Feat1, True, True, pFeat1.SketchExtrudeTooth.Depth1, pFeat1.SketchExtrudeTooth.Depth2, ScaleFactor1, pFeat1.SketchExtrudeTooth.Name, 2), Nothing)
                    End If
                End If

                ' Also checks that item 1 is not Nothing, since the ExtrudeSketchCI result was
                ' added without a check.
                If vExtrudeFeatColl.Count > 0 AndAlso vExtrudeFeatColl(1) IsNot Nothing Then
                    CadRoutines.PatternCircularCI(objCAD, Part1, vExtrudeFeatColl(1).Name, vExtrudeFeatColl, vAxis.Name, vAxis, pFeat1.Pattern.TeethToPattern, pFeat1.Pattern.TeethToPatternGoNoGoSector, pFeat1.Pattern.RepeatIncrement, pFeat1.Pattern.Name, True, 0.1)
                End If

                If pFeat1.AuxiliarySketch.SketchCI.Entities IsNot Nothing Then
                    Feat1 = CadRoutines.DrawSketch(Part1, pFeat1.AuxiliarySketch.SketchCI.Entities, pFeat1.AuxiliarySketch.SketchCI.Plane, Nothing, Nothing, pFeat1.AuxiliarySketch.SketchCI.SketchName, Nothing, ScaleFactor1, 0, False)
                    CadRoutines.DeactivateSketch(Part1)
                End If

                ' The properties below are attached to the configuration that is active after this
                ' add.
                swConfig = swConfigMgr.AddConfiguration(pFeat1.PartName, "Created by GearTrax", pFeat1.PartName & ".a", 0, "Default", "This configuration Is used for annotating the individual component.")
                swConfig = swConfigMgr.ActiveConfiguration
                CadRoutines.objCustPropMgr = swConfig.CustomPropertyManager

                'Attach the custom property to the new Part (must be done after the custom property is created)
                CadRoutines.ProcessCustomProperty(SplineInternal1, Part1, "", "", "New")

            End If

        End If

        If pFeat.colJoinedObjects IsNot Nothing Then
            If pFeat.colJoinedObjects.Count > 0 Then
                Try
                    ' Uses myAP from the joined loop, so only the last joined item's side decides
                    ' which bore dimension is set: side 1 writes BoreSide2 and side 2 writes
                    ' BoreSide1. Errors such as a missing parameter are ignored.
                    If myAP.intMateType = MateType.Joined_Part_Side_1 Then
                        Part1.Parameter("BoreSide2@BoreRevolveSketch").SystemValue = AngSide1 * ScaleFactor
                    ElseIf myAP.intMateType = MateType.Joined_Part_Side_2 Then
                        Part1.Parameter("BoreSide1@BoreRevolveSketch").SystemValue = AngSide2 * ScaleFactor
                    End If
                Catch ex As Exception
                End Try
                Try
                    ' Moves BoreRevolveCut after the last feature so it is evaluated after the
                    ' joined-part features, then rebuilds; a failed reorder is ignored.
                    Dim strLastSWFeatureName As String = GetLastSWFeature(Part1)
                    Part1.ReorderFeature("BoreRevolveCut", strLastSWFeatureName)
                Catch ex As Exception
                End Try
                Part1.EditRebuild3()
            End If
        End If

        ' External splines, internal splines and planet carriers jump to label 11 and get no
        ' bushing revolve.
        If TypeOf S Is SplineExternal Or TypeOf S Is SplineInternal Or TypeOf S Is PlanetCarrier Then GoTo 11
        If pFeat.BushingRevolve.SketchCI.Entities IsNot Nothing Then
            If pFeat.BushingRevolve.SketchCI.Entities.Count > 0 Then
                Feat1 = CadRoutines.DrawSketch(Part1, pFeat.BushingRevolve.SketchCI.Entities, pFeat.BushingRevolve.SketchCI.Plane, Nothing, vSketchDrawing, pFeat.BushingRevolve.SketchCI.SketchName, pFeat.SketchRevolveBase.Axis, ScaleFactor, 0, False)
                If vSketchDrawing IsNot Nothing Then
                    CadRoutines.RevolveSketchCI(Part1, Feat1, vSketchDrawing, pFeat.BushingRevolve.Degrees, pFeat.BushingRevolve.Name, pFeat.BushingRevolve.IsCut)
                End If
            End If
        End If
11:
        '..Add configuration and properties to document 
        CadRoutines.AddCommentToCADPart(Part1, S, False)
        ' Pairs with SaveStates above; it runs after the comment is added and before the save.
        CadRoutines.RestoreStates(objCAD, Part1)

        ' An empty name skips saving and returns True; otherwise the save result is returned.
        If strSaveName <> "" Then
            Return CadRoutines.SaveCadPart(Part1, strSaveName)
        End If
        Return True


    End Function

#End Region

End Module
