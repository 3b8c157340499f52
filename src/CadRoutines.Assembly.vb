Imports SwConst

''' <summary>
''' Assembly building: placing the part files of the components and mating them. A component is
''' named "&lt;part&gt;-&lt;instance&gt;@&lt;assembly&gt;"; the mates use each part's Axis1 (the
''' tooth pattern axis CreatePartInCad makes first) and its standard planes. Distances come in
''' metres, angles in radians.
''' </summary>
Partial Module CadRoutines

#Region "Placing components"
    ''' <summary>A transform turning by dblAngle about the axis ("X", "Y" or "Z") and moving to (x, y, z).</summary>
    Private Function RotationTransform(ByVal strAxis As String, ByVal dblAngle As Double, ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double()
        Dim c = Math.Cos(dblAngle), s = Math.Sin(dblAngle)
        Select Case UCase(strAxis)
            Case "X" : Return {1, 0, 0, 0, c, -s, 0, s, c, x, y, z, 1, 0, 0, 0}
            Case "Y" : Return {c, 0, s, 0, 1, 0, -s, 0, c, x, y, z, 1, 0, 0, 0}
            Case Else : Return {c, -s, 0, s, c, 0, 0, 0, 1, x, y, z, 1, 0, 0, 0}
        End Select
    End Function

    ''' <summary>
    ''' Opens the part file (silently) and places it in the assembly at (x, y, z), turned by dblAngle
    ''' about strAxis. Returns the component, or Nothing when the file cannot be opened or placed.
    ''' </summary>
    Public Function AddComponentToAssembly(ByVal objCad As Object, ByVal objAssy As Object, ByVal strFile As String, ByVal strConfiguration As String, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal dblAngle As Double, ByVal strAxis As String) As Object
        If objCad Is Nothing OrElse objAssy Is Nothing Then Return Nothing
        Dim intErrors, intWarnings As Integer
        If objCad.OpenDoc6(strFile, CInt(swDocumentTypes_e.swDocPART), CInt(swOpenDocOptions_e.swOpenDocOptions_Silent), "", intErrors, intWarnings) Is Nothing Then Return Nothing
        objCad.ActivateDoc2(objAssy.GetTitle(), True, intErrors)
        Dim objComp As Object = objAssy.AddComponent4(strFile, strConfiguration, x, y, z)
        If objComp IsNot Nothing Then objComp.Transform2 = RotationTransform(strAxis, dblAngle, x, y, z)
        Return objComp
    End Function

    ''' <summary>Places a bevel gear: turned by dblAngle about its own axis, then tilted by the shaft angle about the vertical (Y) axis.</summary>
    Public Function AddBevelToAssembly(ByVal objCad As Object, ByVal objAssy As Object, ByVal strFile As String, ByVal strName As String, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal dblAngle As Double, ByVal dblShaftAngle As Double, ByVal strAxis As String) As Object
        Dim objComp As Object = AddComponentToAssembly(objCad, objAssy, strFile, "Default", x, y, z, dblAngle, strAxis)
        If objComp Is Nothing Then Return Nothing
        Dim a = RotationTransform(strAxis, dblAngle, 0, 0, 0), b = RotationTransform("Y", dblShaftAngle, 0, 0, 0)
        Dim t(15) As Double
        For r = 0 To 2
            For c = 0 To 2
                t(r * 3 + c) = b(r * 3) * a(c) + b(r * 3 + 1) * a(3 + c) + b(r * 3 + 2) * a(6 + c)
            Next
        Next
        t(9) = x : t(10) = y : t(11) = z : t(12) = 1
        objComp.Transform2 = t
        Return objComp
    End Function

    ''' <summary>Places the carrier plate part at the carrier's position.</summary>
    Public Function AddCarrierPlate(ByVal objCad As Object, ByVal objAssy As Object, ByVal objAP As AssyPosition, ByVal objPC As PlanetCarrier, ByVal dblAngle As Double, ByVal dblScale As Double, ByVal strFile As String) As Object
        Return AddComponentToAssembly(objCad, objAssy, strFile, "Default", objAP.dblX * dblScale, objAP.dblY * dblScale, objAP.dblZ * dblScale, dblAngle, "Z")
    End Function

    ''' <summary>Fixes a component ("Gear1-1@Assem1") where it stands.</summary>
    Public Sub FixPartCad(ByVal objAssy As Object, ByVal strComponent As String)
        objAssy.ClearSelection2(True)
        If objAssy.Extension.SelectByID2(strComponent, "COMPONENT", 0, 0, 0, False, 0, Nothing, 0) Then objAssy.FixComponent()
        objAssy.ClearSelection2(True)
    End Sub
#End Region

#Region "Mates"
    ''' <summary>Selects two named entities and mates them; returns the mate or Nothing.</summary>
    Private Function MateEntities(ByVal objAssy As Object, ByVal strEntity1 As String, ByVal strType1 As String, ByVal strEntity2 As String, ByVal strType2 As String, ByVal enmType As swMateType_e, Optional ByVal enmAlign As swMateAlign_e = swMateAlign_e.swMateAlignCLOSEST, Optional ByVal blnFlip As Boolean = False, Optional ByVal dblDistance As Double = 0, Optional ByVal dblAngle As Double = 0, Optional ByVal dblRatio1 As Double = 0, Optional ByVal dblRatio2 As Double = 0) As Object
        Dim intError As Integer
        objAssy.ClearSelection2(True)
        If Not objAssy.Extension.SelectByID2(strEntity1, strType1, 0, 0, 0, False, 1, Nothing, 0) Then Return Nothing
        If Not objAssy.Extension.SelectByID2(strEntity2, strType2, 0, 0, 0, True, 1, Nothing, 0) Then Return Nothing
        MateEntities = objAssy.AddMate3(CInt(enmType), CInt(enmAlign), blnFlip, dblDistance, dblDistance, dblDistance, dblRatio1, dblRatio2, dblAngle, dblAngle, dblAngle, False, intError)
        objAssy.ClearSelection2(True)
    End Function

    Private Function AxisOf(ByVal strComponent As String) As String
        Return "Axis1@" & strComponent
    End Function

    Private Function PlaneOf(ByVal strPlaneName As String, ByVal strComponent As String) As String
        Return strPlaneName & "@" & strComponent
    End Function

    ''' <summary>The two front planes dblDistance apart (coincident when 0).</summary>
    Private Sub MateFrontPlanes(ByVal objAssy As Object, ByVal strComp1 As String, ByVal strComp2 As String, ByVal dblDistance As Double)
        If Math.Abs(dblDistance) < 0.0000001 Then
            MateEntities(objAssy, PlaneOf(strFrontPlanePart, strComp1), "PLANE", PlaneOf(strFrontPlanePart, strComp2), "PLANE", swMateType_e.swMateCOINCIDENT, swMateAlign_e.swMateAlignALIGNED)
        Else
            MateEntities(objAssy, PlaneOf(strFrontPlanePart, strComp1), "PLANE", PlaneOf(strFrontPlanePart, strComp2), "PLANE", swMateType_e.swMateDISTANCE, swMateAlign_e.swMateAlignALIGNED, dblDistance < 0, Math.Abs(dblDistance))
        End If
    End Sub

    ''' <summary>Fixes a gear on the assembly origin: its three standard planes on the assembly's.</summary>
    Public Sub AddCadGearFixedMates(ByVal objAssy As Object, ByVal strName As String, ByVal strSuffix As String)
        Dim strComp = strName & strSuffix
        For Each p In {New String() {strFrontPlanePart, strFrontPlaneAssy}, New String() {strTopPlanePart, strTopPlaneAssy}, New String() {strRightPlanePart, strRightPlaneAssy}}
            MateEntities(objAssy, PlaneOf(p(0), strComp), "PLANE", p(1), "PLANE", swMateType_e.swMateCOINCIDENT, swMateAlign_e.swMateAlignALIGNED)
        Next
    End Sub

    ''' <summary>Puts a component's axis on the assembly's Z axis (free to turn), its front plane dblZ from the assembly's.</summary>
    Public Sub AddCadMateToOrigin(ByVal objAssy As Object, ByVal objComponent As Object, ByVal strName As String, ByVal strSuffix As String, ByVal dblZ As Double)
        Dim strComp = strName & strSuffix
        MateEntities(objAssy, AxisOf(strComp), "AXIS", strTopPlaneAssy, "PLANE", swMateType_e.swMateCOINCIDENT)
        MateEntities(objAssy, AxisOf(strComp), "AXIS", strRightPlaneAssy, "PLANE", swMateType_e.swMateCOINCIDENT)
        MateEntities(objAssy, PlaneOf(strFrontPlanePart, strComp), "PLANE", strFrontPlaneAssy, "PLANE", swMateType_e.swMateDISTANCE, swMateAlign_e.swMateAlignALIGNED, dblZ < 0, Math.Abs(dblZ))
    End Sub

    ''' <summary>A gear mate between two gears' axes, ratio of their teeth; an internal gear turns the same way (reversed).</summary>
    Public Sub AddCadSimpleGearMate(ByVal objAssy As Object, ByVal intTeeth1 As Integer, ByVal intTeeth2 As Integer, ByVal dblZ As Double, ByVal strName1 As String, ByVal strSuffix1 As String, ByVal strName2 As String, ByVal strSuffix2 As String, ByVal blnInternal As Boolean)
        MateEntities(objAssy, AxisOf(strName1 & strSuffix1), "AXIS", AxisOf(strName2 & strSuffix2), "AXIS", swMateType_e.swMateGEAR, swMateAlign_e.swMateAlignALIGNED, blnInternal, 0, 0, intTeeth1, intTeeth2)
    End Sub

    ''' <summary>The gear mate, and the two front planes dblZ apart.</summary>
    Public Sub AddCadSimpleGearZMate(ByVal objAssy As Object, ByVal intTeeth1 As Integer, ByVal intTeeth2 As Integer, ByVal dblZ As Double, ByVal strName1 As String, ByVal strSuffix1 As String, ByVal strName2 As String, ByVal strSuffix2 As String, ByVal blnInternal As Boolean)
        AddCadSimpleGearMate(objAssy, intTeeth1, intTeeth2, dblZ, strName1, strSuffix1, strName2, strSuffix2, blnInternal)
        MateFrontPlanes(objAssy, strName1 & strSuffix1, strName2 & strSuffix2, dblZ)
    End Sub

    ''' <summary>The first planet on the carrier: its axis on the carrier's planet axis (Axis2), turned dblAngle from the carrier's right plane.</summary>
    Public Sub AddCadPlanet1ToCarrierMate(ByVal objAssy As Object, ByVal dblAngle As Double, ByVal objPlanetAP As AssyPosition, ByVal strAssyName As String, ByVal objCarrierAP As AssyPosition, ByVal strSuffix As String)
        If objPlanetAP Is Nothing OrElse objCarrierAP Is Nothing Then Return
        Dim strPlanet = objPlanetAP.objComponent.strName & strSuffix
        Dim strCarrier = objCarrierAP.objComponent.strNameFromFullPathName & strSuffix
        MateEntities(objAssy, AxisOf(strPlanet), "AXIS", "Axis2@" & strCarrier, "AXIS", swMateType_e.swMateCOINCIDENT)
        MateEntities(objAssy, PlaneOf(strRightPlanePart, strPlanet), "PLANE", PlaneOf(strRightPlanePart, strCarrier), "PLANE", swMateType_e.swMateANGLE, swMateAlign_e.swMateAlignALIGNED, False, 0, dblAngle)
    End Sub

    ''' <summary>
    ''' Planet i of intPlanets: geared to the ring or sun (reversed for an internal ring), its axis on
    ''' the carrier's axis for that planet (Axis i+2), its front plane at dblZ from the carrier's.
    ''' </summary>
    Public Sub AddCadPlanetToCarrierGearMate(ByVal objAssy As Object, ByVal intPlanetTeeth As Integer, ByVal intGearTeeth As Integer, ByVal intPlanet As Integer, ByVal intPlanets As Integer, ByVal sngRingAngle As Single, ByVal x As Double, ByVal y As Double, ByVal dblZ As Double, ByVal strPlanet As String, ByVal strPlanetSuffix As String, ByVal strGear As String, ByVal strGearSuffix As String, ByVal strCarrier As String, ByVal strCarrierSuffix As String, ByVal dblDeg As Double, ByVal blnInternal As Boolean)
        Dim strP = strPlanet & strPlanetSuffix, strC = strCarrier & strCarrierSuffix
        MateEntities(objAssy, AxisOf(strP), "AXIS", AxisOf(strGear & strGearSuffix), "AXIS", swMateType_e.swMateGEAR, swMateAlign_e.swMateAlignALIGNED, blnInternal, 0, 0, intPlanetTeeth, intGearTeeth)
        If strCarrier <> "" Then
            MateEntities(objAssy, AxisOf(strP), "AXIS", "Axis" & (intPlanet + 2).ToString & "@" & strC, "AXIS", swMateType_e.swMateCOINCIDENT)
            MateFrontPlanes(objAssy, strP, strC, dblZ)
        End If
    End Sub

    ''' <summary>Two parts on one shaft: concentric axes turning together in the ratio given; blnFront also sets their front planes dblZ apart.</summary>
    Public Sub AddCadShaftMate(ByVal objAssy As Object, ByVal dblRatio1 As Double, ByVal dblRatio2 As Double, ByVal dblCenterDistance As Double, ByVal dblZ As Double, ByVal strName1 As String, ByVal strSuffix1 As String, ByVal strName2 As String, ByVal strSuffix2 As String, ByVal blnFront As Boolean)
        Dim strComp1 = strName1 & strSuffix1, strComp2 = strName2 & strSuffix2
        MateEntities(objAssy, AxisOf(strComp1), "AXIS", AxisOf(strComp2), "AXIS", swMateType_e.swMateCOINCIDENT)
        MateEntities(objAssy, PlaneOf(strRightPlanePart, strComp1), "PLANE", PlaneOf(strRightPlanePart, strComp2), "PLANE", swMateType_e.swMateGEAR, swMateAlign_e.swMateAlignALIGNED, False, 0, 0, dblRatio1, dblRatio2)
        If blnFront Then MateFrontPlanes(objAssy, strComp1, strComp2, dblZ)
    End Sub

    ''' <summary>An external spline in its internal spline: concentric, locked together, front planes dblZ apart.</summary>
    Public Sub AddCadSplineMate(ByVal objAssy As Object, ByVal intTeeth1 As Integer, ByVal intTeeth2 As Integer, ByVal dblCenterDistance As Double, ByVal dblZ As Double, ByVal strName1 As String, ByVal strSuffix1 As String, ByVal strName2 As String, ByVal strSuffix2 As String)
        Dim strComp1 = strName1 & strSuffix1, strComp2 = strName2 & strSuffix2
        MateEntities(objAssy, AxisOf(strComp1), "AXIS", AxisOf(strComp2), "AXIS", swMateType_e.swMateCOINCIDENT)
        MateEntities(objAssy, PlaneOf(strRightPlanePart, strComp1), "PLANE", PlaneOf(strRightPlanePart, strComp2), "PLANE", swMateType_e.swMateCOINCIDENT, swMateAlign_e.swMateAlignALIGNED)
        MateFrontPlanes(objAssy, strComp1, strComp2, dblZ)
    End Sub

    ''' <summary>Two pulleys or sprockets on one belt or chain: parallel axes turning the same way in the ratio of their teeth.</summary>
    Public Sub AddCadBeltOrChainMates(ByVal objAssy As Object, ByVal intTeeth1 As Integer, ByVal intTeeth2 As Integer, ByVal x As Double, ByVal y As Double, ByVal dblZ As Double, ByVal strName1 As String, ByVal strSuffix1 As String, ByVal strName2 As String, ByVal strSuffix2 As String)
        Dim strComp1 = strName1 & strSuffix1, strComp2 = strName2 & strSuffix2
        MateEntities(objAssy, AxisOf(strComp1), "AXIS", AxisOf(strComp2), "AXIS", swMateType_e.swMatePARALLEL)
        MateEntities(objAssy, AxisOf(strComp1), "AXIS", AxisOf(strComp2), "AXIS", swMateType_e.swMateGEAR, swMateAlign_e.swMateAlignALIGNED, True, 0, 0, intTeeth1, intTeeth2)
        MateFrontPlanes(objAssy, strComp1, strComp2, dblZ)
    End Sub

    ''' <summary>Two bevel gears: axes at the sum of the pitch angles (degrees), geared in the ratio of their teeth.</summary>
    Public Sub AddCadBevelGearMates(ByVal objAssy As Object, ByVal intTeeth1 As Integer, ByVal intTeeth2 As Integer, ByVal dblSumOfPitchAngles As Double, ByVal strComp1 As String, ByVal strComp2 As String, ByVal strSketch1 As String, ByVal strSketch2 As String)
        MateEntities(objAssy, AxisOf(strComp1), "AXIS", AxisOf(strComp2), "AXIS", swMateType_e.swMateANGLE, swMateAlign_e.swMateAlignCLOSEST, False, 0, dblSumOfPitchAngles * Math.PI / 180)
        MateEntities(objAssy, AxisOf(strComp1), "AXIS", AxisOf(strComp2), "AXIS", swMateType_e.swMateGEAR, swMateAlign_e.swMateAlignALIGNED, False, 0, 0, intTeeth1, intTeeth2)
    End Sub

    ''' <summary>A rack and its gear: rack travel per gear turn of pi times the pitch diameter (metres), the rack's front plane dblZ from the gear's.</summary>
    Public Sub AddCadRackToGearMates(ByVal objAssy As Object, ByVal dblPitchDiameter As Double, ByVal dblCenterDistance As Double, ByVal dblZ As Double, ByVal dblHalfPitch As Double, ByVal strGear As String, ByVal strRack As String, ByVal strSketch As String)
        MateEntities(objAssy, AxisOf(strRack), "AXIS", AxisOf(strGear), "AXIS", swMateType_e.swMateRACKPINION, swMateAlign_e.swMateAlignALIGNED, False, Math.PI * dblPitchDiameter)
        MateEntities(objAssy, PlaneOf(strTopPlanePart, strRack), "PLANE", PlaneOf(strTopPlanePart, strGear), "PLANE", swMateType_e.swMateDISTANCE, swMateAlign_e.swMateAlignALIGNED, dblCenterDistance < 0, Math.Abs(dblCenterDistance))
        MateFrontPlanes(objAssy, strRack, strGear, dblZ)
    End Sub

    ''' <summary>A helical gear driven by a worm: axes at the crossing angle (degrees), geared teeth to threads.</summary>
    Public Sub AddCadHelicalToWormMates(ByVal objAssy As Object, ByVal intTeeth As Integer, ByVal intThreads As Integer, ByVal y As Double, ByVal sngAngle As Single, ByVal strGear As String, ByVal intGearInstance As Integer, ByVal strWorm As String, ByVal intWormInstance As Integer, ByVal strSketch As String, ByVal strAssyName As String, ByVal blnRightHand As Boolean)
        Dim strComp1 = strGear & "-" & intGearInstance & "@" & strAssyName, strComp2 = strWorm & "-" & intWormInstance & "@" & strAssyName
        MateEntities(objAssy, AxisOf(strComp1), "AXIS", AxisOf(strComp2), "AXIS", swMateType_e.swMateANGLE, swMateAlign_e.swMateAlignCLOSEST, Not blnRightHand, 0, sngAngle * Math.PI / 180)
        MateEntities(objAssy, AxisOf(strComp1), "AXIS", AxisOf(strComp2), "AXIS", swMateType_e.swMateGEAR, swMateAlign_e.swMateAlignALIGNED, Not blnRightHand, 0, 0, intTeeth, intThreads)
    End Sub

    ''' <summary>Two spur gears: geared in the ratio of their teeth, their front planes dblZ apart.</summary>
    Public Sub AddCadGearMates(ByVal objAssy As Object, ByVal intTeeth1 As Integer, ByVal intTeeth2 As Integer, ByVal x As Double, ByVal y As Double, ByVal dblZ As Double, ByVal sngAngle As Single, ByVal strName1 As String, ByVal intInstance1 As Integer, ByVal strName2 As String, ByVal intInstance2 As Integer, ByVal strSketch As String, ByVal strAssyName As String)
        Dim strComp1 = strName1 & "-" & intInstance1 & "@" & strAssyName, strComp2 = strName2 & "-" & intInstance2 & "@" & strAssyName
        MateEntities(objAssy, AxisOf(strComp1), "AXIS", AxisOf(strComp2), "AXIS", swMateType_e.swMateGEAR, swMateAlign_e.swMateAlignALIGNED, False, 0, 0, intTeeth1, intTeeth2)
        MateFrontPlanes(objAssy, strComp1, strComp2, dblZ)
    End Sub

    ''' <summary>A face gear and its pinion: perpendicular axes, geared in the ratio of their teeth.</summary>
    Public Sub AddCadFaceGearMates(ByVal objAssy As Object, ByVal intTeeth1 As Integer, ByVal intTeeth2 As Integer, ByVal x As Double, ByVal z As Double, ByVal y As Double, ByVal sngAngle As Single, ByVal strName1 As String, ByVal intInstance1 As Integer, ByVal strName2 As String, ByVal intInstance2 As Integer, ByVal strAssyName As String)
        Dim strComp1 = strName1 & "-" & intInstance1 & "@" & strAssyName, strComp2 = strName2 & "-" & intInstance2 & "@" & strAssyName
        MateEntities(objAssy, AxisOf(strComp1), "AXIS", AxisOf(strComp2), "AXIS", swMateType_e.swMatePERPENDICULAR)
        MateEntities(objAssy, AxisOf(strComp1), "AXIS", AxisOf(strComp2), "AXIS", swMateType_e.swMateGEAR, swMateAlign_e.swMateAlignALIGNED, False, 0, 0, intTeeth1, intTeeth2)
    End Sub

    ''' <summary>A component with no mating gear: its front plane dblZ from the assembly's.</summary>
    Public Sub AddCadNoneMate(ByVal objAssy As Object, ByVal dblZ As Double, ByVal strName As String, ByVal strSuffix As String)
        MateEntities(objAssy, PlaneOf(strFrontPlanePart, strName & strSuffix), "PLANE", strFrontPlaneAssy, "PLANE", swMateType_e.swMateDISTANCE, swMateAlign_e.swMateAlignALIGNED, dblZ < 0, Math.Abs(dblZ))
    End Sub

    ''' <summary>A worm and its wheel: perpendicular axes dblCenterDistance apart, geared teeth to threads (flipped for a left hand), the worm turned by dblRotation.</summary>
    Public Sub AddCadWormsMates(ByVal objAssy As Object, ByVal intTeeth As Integer, ByVal intThreads As Integer, ByVal enmDirection As Object, ByVal dblCenterDistance As Double, ByVal dblRotation As Double, ByVal strWheel As String, ByVal strWorm As String)
        Dim blnLeft As Boolean = (CInt(enmDirection) = 1)
        MateEntities(objAssy, AxisOf(strWheel), "AXIS", AxisOf(strWorm), "AXIS", swMateType_e.swMatePERPENDICULAR)
        MateEntities(objAssy, AxisOf(strWheel), "AXIS", AxisOf(strWorm), "AXIS", swMateType_e.swMateDISTANCE, swMateAlign_e.swMateAlignCLOSEST, False, Math.Abs(dblCenterDistance))
        MateEntities(objAssy, AxisOf(strWheel), "AXIS", AxisOf(strWorm), "AXIS", swMateType_e.swMateGEAR, swMateAlign_e.swMateAlignALIGNED, blnLeft, 0, 0, intTeeth, intThreads)
        MateEntities(objAssy, PlaneOf(strTopPlanePart, strWorm), "PLANE", strTopPlaneAssy, "PLANE", swMateType_e.swMateANGLE, swMateAlign_e.swMateAlignALIGNED, False, 0, dblRotation)
    End Sub

    ''' <summary>An ACME nut on its screw: concentric, with a screw mate of the thread's lead (flipped for a left hand).</summary>
    Public Sub AddCadAcmeNutMates(ByVal objAssy As Object, ByVal objACME As Object, ByVal strScrew As String, ByVal strNut As String)
        MateEntities(objAssy, AxisOf(strScrew), "AXIS", AxisOf(strNut), "AXIS", swMateType_e.swMateCOINCIDENT)
        MateEntities(objAssy, AxisOf(strScrew), "AXIS", AxisOf(strNut), "AXIS", swMateType_e.swMateSCREW, swMateAlign_e.swMateAlignALIGNED, CInt(objACME.Hand_Direction) = 1, objACME.dblLead * 0.0254)
    End Sub

    ''' <summary>A cycloidal set: axes dblEccentric (inches) apart and parallel, geared pins to lobes.</summary>
    Public Sub AddCadCycloidalMates(ByVal objAssy As Object, ByVal objCyc As Object, ByVal strLobes As String, ByVal strPins As String, ByVal intPins As Integer, ByVal intLobes As Integer, ByVal dblEccentric As Double)
        MateEntities(objAssy, AxisOf(strLobes), "AXIS", AxisOf(strPins), "AXIS", swMateType_e.swMatePARALLEL)
        MateEntities(objAssy, AxisOf(strLobes), "AXIS", AxisOf(strPins), "AXIS", swMateType_e.swMateDISTANCE, swMateAlign_e.swMateAlignCLOSEST, False, Math.Abs(dblEccentric) * 0.0254)
        MateEntities(objAssy, AxisOf(strLobes), "AXIS", AxisOf(strPins), "AXIS", swMateType_e.swMateGEAR, swMateAlign_e.swMateAlignALIGNED, True, 0, 0, intPins, intLobes)
        MateFrontPlanes(objAssy, strLobes, strPins, 0)
    End Sub
#End Region

#Region "Tooth sketch into an open part; cavity-cut worm wheel"
    ''' <summary>
    ''' Draws the tooth of the component at objAP into the sketch open in the active CAD part
    ''' (intSketch 1.. picks a crowned spur's loft section when blnCrowned). With blnProperties the
    ''' part gets a configuration named after the component holding its custom properties. Returns
    ''' 0 when drawn, 1 no open sketch, 2 no part document, 3 the component has no tooth sketch, 4
    ''' the configuration already exists, 5 CAD not running, 91 the licence check refused.
    ''' </summary>
    Public Function CreateToothEntitiesOnly(ByVal objAP As AssyPosition, ByVal intSketch As Short, ByVal strName As String, ByVal blnCrowned As Boolean, ByVal blnProperties As Boolean) As Short
        If Not frmRegistration.OK_to_Run Then Return 91
        Return DrawToothEntities(objAP, intSketch, strName, blnCrowned, blnProperties)
    End Function

    ''' <summary>CreateToothEntitiesOnly once the licence check has passed: the component's own tooth sketch (PartCAD's SketchExtrudeTooth).</summary>
    Public Function DrawToothEntities(ByVal objAP As AssyPosition, ByVal intSketch As Short, ByVal strName As String, ByVal blnCrowned As Boolean, ByVal blnProperties As Boolean) As Short
        Dim objCad = GetCAD()
        If objCad Is Nothing Then Return 5
        Dim objPart = TryCast(objCad.ActiveDoc, SldWorks.PartDoc)
        If objPart Is Nothing Then Return 2
        Dim objSketch As Object = objPart.SketchManager.ActiveSketch
        If objSketch Is Nothing Then Return 1
        Dim objComp As Object = objAP.objComponent
        Dim pFeat As PartFeaturesALL = objComp.PartCAD(objAP, False)
        Dim colEntities As Collection = pFeat.SketchExtrudeTooth.SketchCI.Entities
        If blnCrowned AndAlso pFeat.SketchLoftTooth.Sketch(intSketch - 1) IsNot Nothing Then colEntities = pFeat.SketchLoftTooth.Sketch(intSketch - 1).Entities
        If colEntities Is Nothing AndAlso pFeat.HelicalGearTooth.SketchCI.Entities IsNot Nothing Then colEntities = pFeat.HelicalGearTooth.SketchCI.Entities
        If colEntities Is Nothing Then Return 3
        If blnProperties AndAlso objPart.ConfigurationManager.Configurations.Any(Function(c) c.Name = objComp.strName) Then Return 4
        DrawSketch(objPart, colEntities, PartFeaturesALL.PlanesCI.ActiveSketch, objSketch, Nothing, If(strName = "", objSketch.Name, strName), Nothing, CadScale(objComp, CadUnits.ciM), 0, False)
        If blnProperties Then
            swConfig = objPart.ConfigurationManager.AddConfiguration(objComp.strName, "Created by GearTrax", objComp.strName & ".a", 0, "Default", "Tooth sketch of " & objComp.strName)
            objCustPropMgr = objPart.ConfigurationManager.ActiveConfiguration.CustomPropertyManager
            ProcessCustomProperty(objComp, objPart, "", "", "New")
        End If
        Return 0
    End Function

    ''' <summary>
    ''' A worm wheel cut by its worm: makes the wheel blank and the worm, places both in an assembly
    ''' at the centre distance, and cuts the wheel with the worm as a cavity. Saves the wheel as
    ''' strSaveName (WormWheel when empty) in strPath. False when any step fails.
    ''' </summary>
    Public Function CreateAdvanceWormGearRev1(ByVal objC As Object, ByVal myAP As AssyPosition, ByVal strSaveName As String, ByVal strPath As String) As Boolean
        If Not frmRegistration.OK_to_Run Then Return False
        If strSaveName = "" Then strSaveName = "WormWheel"
        Dim strFolder = If(strPath.EndsWith("\") OrElse strPath.EndsWith("/"), strPath, strPath & "\")
        Dim strWheel = strFolder & strSaveName & strPartExtension, strWorm = strFolder & strSaveName & "_cutter" & strPartExtension
        If Not CreatePartInCad(objC, myAP, strWheel, 1) Then Return False
        If Not CreatePartInCad(objC, myAP, strWorm, 2) Then Return False
        Dim objCad = GetCAD()
        Dim objAssy As Object = StartNewAssembly(objCad, objC.LengthUnits.ToString)
        If objAssy Is Nothing Then Return False
        Dim dblScale = GetCadScaling(objC)
        Dim objWheel As Object = AddComponentToAssembly(objCad, objAssy, strWheel, "Default", 0, 0, 0, 0, "Z")
        Dim objWorm As Object = AddComponentToAssembly(objCad, objAssy, strWorm, "Default", 0, objC.dblCenterDistance * dblScale, 0, Math.PI / 2, "Y")
        If objWheel Is Nothing OrElse objWorm Is Nothing Then Return False
        Dim intInfo As Integer
        objAssy.ClearSelection2(True)
        objAssy.Extension.SelectByID2(objWheel.Name2 & "@" & objAssy.GetTitle(), "COMPONENT", 0, 0, 0, False, 0, Nothing, 0)
        objAssy.EditPart2(True, False, intInfo)
        objAssy.Extension.SelectByID2(objWorm.Name2 & "@" & objAssy.GetTitle(), "COMPONENT", 0, 0, 0, True, 0, Nothing, 0)
        Dim blnCut As Boolean = objAssy.InsertCavity4(0, 0, 0, True, 1, -1)
        objAssy.EditAssembly()
        If Not blnCut Then Return False
        Dim intE, intW As Integer
        Return SaveCadPart(objCad.OpenDoc6(strWheel, CInt(swDocumentTypes_e.swDocPART), CInt(swOpenDocOptions_e.swOpenDocOptions_Silent), "", intE, intW), strWheel)
    End Function
#End Region

#Region "Linking a CAD part to its component"
    ''' <summary>
    ''' File > Open by CAD part: opens the .gtx file the active CAD part was saved from (its
    ''' "GearTrax File" property, written by SaveCadPart) unless it is the one open, and returns
    ''' the InternalID of the component the part was made from ("" when none of the assembly has it).
    ''' </summary>
    Public Function LinkGTX() As String
        Dim objCad = GetCAD()
        Dim objDoc As Object = If(objCad Is Nothing, Nothing, objCad.ActiveDoc)
        If objDoc Is Nothing Then
            MessageBox.Show("Open the CAD part made by GearTrax first.", "GearTrax", MessageBoxButtons.OK)
            Return ""
        End If
        Dim strFile As String = RetStrCustomInfo(False, "GearTrax File", objDoc)
        If strFile = "" Then
            MessageBox.Show("The active CAD part names no GearTrax file.", "GearTrax", MessageBoxButtons.OK)
            Return ""
        End If
        If Not String.Equals(strFile, objAssemblyGearTeq.strFullAssyName, StringComparison.OrdinalIgnoreCase) Then Form1.OpenAssembly(strFile)
        Dim strID As String = objDoc.ConfigurationManager.ActiveConfiguration.CustomPropertyManager.Get("InternalID")
        For Each objComp In objAssemblyGearTeq.colAssyComponents
            If CStr(objComp.strInternalID) = strID AndAlso strID <> "" Then Return strID
        Next
        MessageBox.Show("The active CAD part was not made from a component of " & strFile & ".", "GearTrax", MessageBoxButtons.OK)
        Return ""
    End Function

    ''' <summary>
    ''' File > Open legacy by CAD part: a part made by an older version carries its gear data as file
    ''' properties under the legacy names. blnWrite False writes them out as a legacy GearTrax file
    ''' (named after the part, in the temp folder) and opens that, converting it into the spur pair;
    ''' True writes the first spur gear's data back to the part.
    ''' </summary>
    Public Sub LinkLegacyGTX(ByVal blnWrite As Boolean)
        Dim objCad = GetCAD()
        Dim objDoc As Object = If(objCad Is Nothing, Nothing, objCad.ActiveDoc)
        If objDoc Is Nothing Then
            MessageBox.Show("Open the legacy CAD part first.", "GearTrax", MessageBoxButtons.OK)
            Return
        End If
        Dim objSpur As Object = DefaultGTX.objSpurGear1
        If blnWrite Then
            objDoc.CustomInfo(If(RetStrCustomInfo(False, "Type", objDoc) = "Gear", "Gear Number of Teeth", "Pinion Number of Teeth")) = CStr(objSpur.intNumberOfTeeth)
            objDoc.CustomInfo("Diametral Pitch") = CStr(objSpur.dblDiametralPitch)
            objDoc.CustomInfo("Pressure Angle") = CStr(objSpur.dblPressureAngle)
            objDoc.CustomInfo("Helical Angle - Ref") = CStr(objSpur.dblHelicalAngle)
            Return
        End If
        Dim colNames As Object = objDoc.GetCustomInfoNames2("")
        If colNames Is Nothing OrElse Not CType(colNames, String()).Any(Function(n) n.EndsWith("Number of Teeth")) Then
            MessageBox.Show("The active CAD part carries no legacy gear data.", "GearTrax", MessageBoxButtons.OK)
            Return
        End If
        ' A legacy file names its product on the third line.
        Dim lstLines As New List(Of String) From {"GearTrax", CStr(objDoc.GetTitle()), "ProductType = Spur/Helical"}
        For Each strName As String In colNames
            lstLines.Add(strName & " = " & CStr(objDoc.CustomInfo(strName)))
        Next
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetFileNameWithoutExtension(CStr(objDoc.GetTitle())) & ".txt")
        IO.File.WriteAllLines(strFile, lstLines)
        OpenGearTraxFile(strFile)
    End Sub
#End Region

End Module
