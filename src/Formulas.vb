Imports System.Math

''' <summary>
''' Shared gear formulas: angle and number helpers, involute geometry, tooth profile arrays,
''' measurements over pins and over teeth, the tolerance rounding rules and the lookups of
''' assembly positions by name.
''' </summary>
Public Module Formulas

#Region "Constants"
    ''' <summary>Degrees to radians (multiply), also used as radians to degrees (divide).</summary>
    Public Const DEG2RAD As Double = PI / 180.0R
    Public Const DegToRad As Double = PI / 180.0R
    Public Const d2r As Double = PI / 180.0R
    Public Const dblTwoPi As Double = 2.0R * PI
    ''' <summary>One degree in radians (an angle in degrees times degree is in radians).</summary>
    Public Const degree As Double = PI / 180.0R
#End Region

#Region "Number and angle helpers"
    Public Function IsEven(ByVal intValue As Integer) As Boolean
        Return intValue Mod 2 = 0
    End Function

    Public Function IsOdd(ByVal intValue As Integer) As Boolean
        Return intValue Mod 2 <> 0
    End Function

    ''' <summary>Cotangent of an angle in radians.</summary>
    Public Function Cotan(ByVal dblAngle As Double) As Double
        Return 1.0R / Tan(dblAngle)
    End Function

    ''' <summary>Cosecant of an angle in radians.</summary>
    Public Function CSC(ByVal dblAngle As Double) As Double
        Return 1.0R / Sin(dblAngle)
    End Function

    ''' <summary>Secant of an angle in radians.</summary>
    Public Function Secant(ByVal dblAngle As Double) As Double
        Return 1.0R / Cos(dblAngle)
    End Function

    Public Function Cosecant(ByVal dblAngle As Double) As Double
        Return 1.0R / Sin(dblAngle)
    End Function

    ''' <summary>Arc cosine in radians; arguments a hair outside -1..1 from rounding are clamped.</summary>
    Public Function ArcCos(ByVal dblValue As Double) As Double
        Return Acos(Max(-1.0R, Min(1.0R, dblValue)))
    End Function

    Public Function ArcSin(ByVal dblValue As Double) As Double
        Return Asin(Max(-1.0R, Min(1.0R, dblValue)))
    End Function

    Public Function Log10(ByVal dblValue As Double) As Double
        Return Math.Log10(dblValue)
    End Function

    Public Function LesserValue(ByVal dblA As Double, ByVal dblB As Double) As Double
        Return Min(dblA, dblB)
    End Function

    ''' <summary>Involute function inv(a) = tan(a) - a, a in radians.</summary>
    Public Function INV(ByVal dblAngle As Double) As Double
        Return Tan(dblAngle) - dblAngle
    End Function

    ''' <summary>
    ''' Inverse of the involute function: the pressure angle (radians) whose involute is dblInv.
    ''' Newton iteration from Cheng's start value.
    ''' </summary>
    Public Function Involute(ByVal dblInv As Double) As Double
        If dblInv <= 0 Then Return 0
        Dim a As Double = Pow(3.0R * dblInv, 1.0R / 3.0R) - 0.2R * dblInv
        If a > 1.5 Then a = 1.5
        For i As Integer = 1 To 50
            Dim t As Double = Tan(a)
            Dim f As Double = t - a - dblInv
            Dim d As Double = t * t
            If d = 0 Then Exit For
            Dim aNew As Double = a - f / d
            If aNew <= 0 Then aNew = a / 2
            If aNew >= PI / 2 Then aNew = (a + PI / 2) / 2
            If Abs(aNew - a) < 0.000000000001 Then a = aNew : Exit For
            a = aNew
        Next
        Return a
    End Function

    ''' <summary>
    ''' AGMA 2015 / ISO 1328 rounding of a tolerance. In micrometres ("um"): above 10 to the whole
    ''' micrometre, 5 to 10 to 0.5 and below 5 to 0.1. In thousandths of an inch ("in"): from 0.4
    ''' (about 10 um) to 0.1 thousandth, below that to 0.01 thousandth.
    ''' </summary>
    Public Function RoundingAGMA2015(ByVal dblValue As Double, ByVal strUnits As String) As Double
        Dim v As Double = Abs(dblValue), r As Double
        If strUnits = "in" Then
            If v >= 0.4 Then
                r = Round(v, 1, MidpointRounding.AwayFromZero)
            Else
                r = Round(v, 2, MidpointRounding.AwayFromZero)
            End If
        Else
            If v > 10 Then
                r = Round(v, 0, MidpointRounding.AwayFromZero)
            ElseIf v >= 5 Then
                r = Round(v * 2, 0, MidpointRounding.AwayFromZero) / 2
            Else
                r = Round(v, 1, MidpointRounding.AwayFromZero)
            End If
        End If
        Return Sign(dblValue) * r
    End Function
#End Region

#Region "Plane geometry"
    ''' <summary>Angle in degrees (0 to 360) of the line from (x1,y1) to (x2,y2).</summary>
    Public Function CalculateLineAngle(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Dim a As Double = Atan2(y2 - y1, x2 - x1) / DEG2RAD
        If a < 0 Then a += 360
        Return a
    End Function

    ''' <summary>Angle in degrees (-180 to 180) of the line from (x1,y1) to (x2,y2).</summary>
    Public Function GetLineAngle(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return Atan2(y2 - y1, x2 - x1) / DEG2RAD
    End Function

    Public Function CalculateLineLength(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2)
    End Function

    ''' <summary>
    ''' Angle (radians) opposite side a of a triangle with sides a, b, c (law of cosines).
    ''' </summary>
    Public Function ObliqueTriangleSolveA(ByVal a As Double, ByVal b As Double, ByVal c As Double) As Double
        Return ArcCos((b * b + c * c - a * a) / (2.0R * b * c))
    End Function

    ''' <summary>
    ''' Intersection of the infinite lines through (x1,y1)-(x2,y2) and (x3,y3)-(x4,y4). Parallel
    ''' lines leave X and Y unchanged.
    ''' </summary>
    Public Sub GetIntersection(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double,
                               ByVal x3 As Double, ByVal y3 As Double, ByVal x4 As Double, ByVal y4 As Double,
                               ByRef X As Double, ByRef Y As Double)
        Dim d As Double = (x1 - x2) * (y3 - y4) - (y1 - y2) * (x3 - x4)
        If Abs(d) < 1.0E-300 Then Exit Sub
        Dim a As Double = x1 * y2 - y1 * x2
        Dim b As Double = x3 * y4 - y3 * x4
        X = (a * (x3 - x4) - (x1 - x2) * b) / d
        Y = (a * (y3 - y4) - (y1 - y2) * b) / d
    End Sub

    ''' <summary>
    ''' True in blnIntersect when the point (X,Y), found by GetIntersection, lies on both
    ''' segments (with a small tolerance).
    ''' </summary>
    Public Sub CheckIntersection(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double,
                                 ByVal x3 As Double, ByVal y3 As Double, ByVal x4 As Double, ByVal y4 As Double,
                                 ByVal X As Double, ByVal Y As Double, ByRef blnIntersect As Boolean)
        Dim tol As Double = 0.0000001 * (1 + Abs(X) + Abs(Y))
        blnIntersect = X >= Min(x1, x2) - tol AndAlso X <= Max(x1, x2) + tol AndAlso
                       Y >= Min(y1, y2) - tol AndAlso Y <= Max(y1, y2) + tol AndAlso
                       X >= Min(x3, x4) - tol AndAlso X <= Max(x3, x4) + tol AndAlso
                       Y >= Min(y3, y4) - tol AndAlso Y <= Max(y3, y4) + tol
    End Sub
#End Region

#Region "Assembly lookups and files"
    ''' <summary>The assembly position with this name, or Nothing.</summary>
    Public Function GetAPbyName(ByVal strName As String) As AssyPosition
        If objAssemblyGearTeq Is Nothing OrElse objAssemblyGearTeq.colAssyPositions Is Nothing Then Return Nothing
        For Each ap As AssyPosition In objAssemblyGearTeq.colAssyPositions
            If ap.strName = strName Then Return ap
        Next
        Return Nothing
    End Function

    ''' <summary>The component of the assembly (gear, spline, pulley, ...) whose strName matches.</summary>
    Public Function GetComponentByName(ByVal strName As String) As Object
        If objAssemblyGearTeq Is Nothing OrElse objAssemblyGearTeq.colAssyPositions Is Nothing Then Return Nothing
        For Each obj As Object In colGears
            If obj IsNot Nothing AndAlso obj.strName = strName Then Return obj
        Next
        ' colGears holds the set last created or opened; the current assembly has its own.
        For Each obj As Object In objAssemblyGearTeq.colAssyComponents
            If obj IsNot Nothing AndAlso obj.strName = strName Then Return obj
        Next
        Return Nothing
    End Function

    Public Function GetComponetFromAP(ByVal myAP As AssyPosition) As Object
        If myAP Is Nothing Then Return Nothing
        Return myAP.objComponent
    End Function

    ''' <summary>The assembly positions of all parts mated to this component with the given mate types.</summary>
    Private Function ChildPositions(ByVal objParent As Object, ByVal ParamArray types() As MateType) As Collection
        Dim col As New Collection
        If objAssemblyGearTeq Is Nothing OrElse objParent Is Nothing Then Return col
        For Each ap As AssyPosition In objAssemblyGearTeq.colAssyPositions
            Dim parentAP As AssyPosition = ap.objParentAssyPosition
            If parentAP IsNot Nothing AndAlso parentAP.objComponent Is objParent AndAlso Array.IndexOf(types, CType(ap.intMateType, MateType)) >= 0 Then
                col.Add(ap)
            End If
        Next
        Return col
    End Function

    ''' <summary>
    ''' The internal spline mated into the bore of this component, or Nothing when the bore is
    ''' plain.
    ''' </summary>
    Public Function GetChildBoreObject(ByVal objParent As Object) As Object
        For Each ap As AssyPosition In ChildPositions(objParent, MateType.Bore)
            If TypeOf ap.objComponent Is SplineInternal Then Return ap.objComponent
        Next
        Return Nothing
    End Function

    ''' <summary>The positions of the parts joined to either side of this component.</summary>
    Public Function GetChildJoinedObjects(ByVal objParent As Object) As Collection
        Return ChildPositions(objParent, MateType.Joined_Part_Side_1, MateType.Joined_Part_Side_2)
    End Function

    Public Function DetermineIfFileExists(ByVal strPath As String) As Boolean
        Return Not String.IsNullOrEmpty(strPath) AndAlso IO.File.Exists(strPath)
    End Function

    Public Function DetermineIfDirectoryExists(ByVal strPath As String) As Boolean
        Return Not String.IsNullOrEmpty(strPath) AndAlso IO.Directory.Exists(strPath)
    End Function
#End Region

#Region "Spur pairs and planetary"
    ''' <summary>
    ''' For a new center distance of an external spur pair: the addendum modification coefficient
    ''' gear 2 needs, with gear 1 keeping its own, so that the pair runs without backlash at that
    ''' distance: sum x = (inv aw - inv a)(z1 + z2) / (2 tan a), cos aw = a0 cos a / a.
    ''' </summary>
    Public Function TestCenterDistance(ByVal objGear2 As Object, ByVal objGear1 As Object, ByVal dblCenterDistance As Double) As Double
        Dim z1 As Double = objGear1.intNumberOfTeeth, z2 As Double = objGear2.intNumberOfTeeth
        Dim alpha As Double = objGear2.dblPressureAngle * DEG2RAD
        ' Standard distance in gear 2's units.
        Dim a0 As Double = (objGear1.dblPitchDiameter / objGear1.Inch + objGear2.dblPitchDiameter / objGear2.Inch) / 2 * objGear2.Inch
        Dim c As Double = a0 * Cos(alpha) / dblCenterDistance
        If c >= 1 Then c = 0.9999999999
        Dim aw As Double = Acos(c)
        Dim sumX As Double = (INV(aw) - INV(alpha)) * (z1 + z2) / (2 * Tan(alpha))
        Return sumX - objGear1.dblAddModCoef
    End Function

    ''' <summary>
    ''' Position (degrees) of planet intPlanet of intPlanets: the nearest angle to equal spacing
    ''' that is a whole multiple of 360 / Q, Q being the assembly number the caller passes.
    ''' </summary>
    Public Function GetPlanetAnglePosByDeg(ByVal sngAssemblyNumber As Single, ByVal intPlanet As Integer, ByVal intPlanets As Integer) As Single
        If sngAssemblyNumber <= 0 OrElse intPlanets <= 0 Then Return 0
        Dim dblStep As Double = 360.0R / sngAssemblyNumber
        Dim dblIdeal As Double = intPlanet * 360.0R / intPlanets
        Return CSng(Round(dblIdeal / dblStep, MidpointRounding.AwayFromZero) * dblStep)
    End Function
#End Region

#Region "Measurements"
    ''' <summary>
    ''' Measurement over (external) or between (internal) two pins by the involute-function
    ''' method, or, with blnPinCenter, the radius of the pin centre. Angles in degrees, lengths in
    ''' the gear's units. A rack (pitch diameter 0) gives the height over one pin from the rack
    ''' back, the pitch line lying dblPitchDepthRack above the back.
    ''' Tooth thickness is transverse, at the pitch circle; for an internal gear it is the
    ''' internal tooth, the space being the circular pitch less it.
    ''' </summary>
    Public Function GetOverPinMeasurement(ByVal dblPressureAngle As Double, ByVal intNumberOfTeeth As Integer, ByVal dblPitchDiameter As Double,
                                          ByVal dblPinDiameter As Double, ByVal dblToothThickness As Double, ByVal dblNormalPitch As Double,
                                          ByVal dblNormalPressureAngle As Double, ByVal dblHelicalAngle As Double, ByVal dblCirclePitch As Double,
                                          ByVal blnInternal As Boolean, ByVal blnPinCenter As Boolean, ByVal dblPitchDepthRack As Double) As Double
        Dim phi As Double = dblPressureAngle * DEG2RAD
        If dblPitchDiameter <= 0 OrElse intNumberOfTeeth <= 0 Then
            ' Rack: straight flanks at the normal pressure angle.
            Dim phiN As Double = IIf(dblNormalPressureAngle > 0, dblNormalPressureAngle, dblPressureAngle) * DEG2RAD
            Dim e As Double = dblCirclePitch - dblToothThickness
            Dim h As Double = (dblPinDiameter / 2 / Cos(phiN) - e / 2) / Tan(phiN)
            If blnPinCenter Then Return dblPitchDepthRack + h
            Return dblPitchDepthRack + h + dblPinDiameter / 2
        End If
        Dim N As Integer = intNumberOfTeeth
        Dim D As Double = dblPitchDiameter
        Dim Db As Double = D * Cos(phi)
        ' Base helix angle: tan(psi_b) = tan(psi) cos(phi_t).
        Dim cosPsiB As Double = Cos(Atan(Tan(dblHelicalAngle * DEG2RAD) * Cos(phi)))
        Dim dblInvPin As Double
        If blnInternal Then
            Dim e As Double = PI * D / N - dblToothThickness
            dblInvPin = e / D + INV(phi) - dblPinDiameter / (Db * cosPsiB)
        Else
            dblInvPin = dblToothThickness / D + INV(phi) + dblPinDiameter / (Db * cosPsiB) - PI / N
        End If
        Dim phiPin As Double = Involute(dblInvPin)
        Dim dblCenter As Double = Db / Cos(phiPin)
        If blnPinCenter Then Return dblCenter / 2
        If IsOdd(N) Then dblCenter *= Cos(PI / 2 / N)
        If blnInternal Then Return dblCenter - dblPinDiameter
        Return dblCenter + dblPinDiameter
    End Function

    ''' <summary>
    ''' Span (chordal) measurement over intTeethSpanned teeth:
    ''' W = Db ((k - 1) pi / N + s / D + inv phi), taken in the normal plane (times cos of the base
    ''' helix angle) when blnNormal is set. Angles in degrees.
    ''' </summary>
    Public Function GetSpanMeasurements(ByVal dblPitchDiameter As Double, ByVal dblMajorDiameter As Double, ByVal dblAddendum As Double,
                                        ByVal dblBaseDiameter As Double, ByVal dblPressureAngle As Double, ByVal dblDiametralPitch As Double,
                                        ByVal intNumberOfTeeth As Integer, ByVal dblHelicalAngle As Double, ByVal dblToothThickness As Double,
                                        ByVal dblFaceWidth As Double, ByVal intTeethSpanned As Integer, ByVal blnNormal As Boolean) As Double
        If dblPitchDiameter <= 0 OrElse intNumberOfTeeth <= 0 Then Return 0
        Dim phi As Double = dblPressureAngle * DEG2RAD
        Dim Db As Double = IIf(dblBaseDiameter > 0, dblBaseDiameter, dblPitchDiameter * Cos(phi))
        Dim W As Double = Db * ((intTeethSpanned - 1) * PI / intNumberOfTeeth + dblToothThickness / dblPitchDiameter + INV(phi))
        If blnNormal Then W *= Cos(Atan(Tan(dblHelicalAngle * DEG2RAD) * Cos(phi)))
        Return W
    End Function

    ''' <summary>
    ''' Teeth to span so that the caliper touches the flanks near the pitch circle:
    ''' k = N phi / 180 + 0.5, rounded, at least 2.
    ''' </summary>
    Public Function GetChordalNumberOfTeeth(ByVal dblPressureAngle As Double, ByVal intNumberOfTeeth As Integer) As Integer
        Dim k As Integer = CInt(Round(intNumberOfTeeth * dblPressureAngle / 180.0R + 0.5R, MidpointRounding.AwayFromZero))
        Return Max(2, Min(k, Max(2, intNumberOfTeeth - 1)))
    End Function

    ''' <summary>
    ''' DIN 5480 teeth to span: with the profile shift x from d_B = m z + 2 x m + 1.1 m and the
    ''' 30 degree pressure angle, k = z / pi (tan ax - 2 x tan a / z - inv a) + 0.5, where ax is
    ''' the pressure angle at d + 2 x m.
    ''' </summary>
    Public Function GetChordalNumberOfTeethDIN5480(ByVal dblModule As Double, ByVal dblReferenceDiameter As Double, ByVal intNumberOfTeeth As Integer) As Integer
        Dim z As Double = intNumberOfTeeth, m As Double = dblModule
        If m <= 0 OrElse z <= 0 Then Return 2
        Dim alpha As Double = 30 * DEG2RAD
        Dim x As Double = (dblReferenceDiameter - m * z - 1.1 * m) / (2 * m)
        Dim ax As Double = ArcCos(m * z * Cos(alpha) / (m * z + 2 * x * m))
        Dim k As Integer = CInt(Round(z / PI * (Tan(ax) - 2 * x * Tan(alpha) / z - INV(alpha)) + 0.5, MidpointRounding.AwayFromZero))
        Return Max(2, Min(k, Max(2, intNumberOfTeeth - 1)))
    End Function
#End Region

#Region "Spline standards"
    ''' <summary>DIN 5480 series of reference diameters d_B (mm).</summary>
    Private ReadOnly dblDIN5480Series() As Double = {6, 7, 8, 9, 10, 12, 14, 15, 16, 17, 18, 20, 22, 25, 28, 30, 32, 35, 37, 38, 40, 42, 45,
        47, 48, 50, 55, 60, 65, 70, 75, 80, 85, 90, 95, 100, 105, 110, 120, 130, 140, 150, 160, 170, 180, 190, 200, 210, 220, 240, 250,
        260, 280, 300, 320, 340, 360, 380, 400, 420, 440, 450, 460, 480, 500}

    ''' <summary>
    ''' The DIN 5480 reference diameter for a spline whose major diameter must be at least
    ''' dblMinimumMajorDiameter (mm): the next series value; beyond 500 mm the next multiple of 20.
    ''' </summary>
    Public Function dblDINReferenceIncrement(ByVal dblMinimumMajorDiameter As Double, ByVal dblModule As Double) As Double
        For Each d As Double In dblDIN5480Series
            If d >= dblMinimumMajorDiameter Then Return d
        Next
        Return Ceiling(dblMinimumMajorDiameter / 20) * 20
    End Function

    ''' <summary>
    ''' True when a DIN 5480 spline of this module and tooth count exists: some series reference
    ''' diameter gives a profile shift x = (d_B - m z - 1.1 m) / (2 m) within -0.05 to 0.45.
    ''' </summary>
    Public Function blnDINTeethCheck(ByVal dblModule As Double, ByVal intNumberOfTeeth As Integer) As Boolean
        If dblModule <= 0 OrElse intNumberOfTeeth < 6 Then Return False
        For Each d As Double In dblDIN5480Series
            Dim x As Double = (d - dblModule * intNumberOfTeeth - 1.1 * dblModule) / (2 * dblModule)
            If x >= -0.05 - 0.000001 AndAlso x <= 0.45 + 0.000001 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' ISO 286 / ISO 4156 fundamental deviation es of the external spline tooth thickness, as a
    ''' positive reduction in mm, for the fit classes H_d (4), H_e (5), H_f (6) and H_h (7), from
    ''' the pitch diameter in mm (geometric mean of its ISO 286 size step).
    ''' </summary>
    Public Function GetToothThicknessReductionModule(ByVal dblPitchDiameterMM As Double, ByVal intFitClass As Integer) As Double
        Dim steps() As Double = {1, 3, 6, 10, 18, 30, 50, 80, 120, 180, 250, 315, 400, 500, 630, 800, 1000}
        Dim Dm As Double = dblPitchDiameterMM
        For i As Integer = 1 To steps.Length - 1
            If dblPitchDiameterMM <= steps(i) Then Dm = Sqrt(steps(i - 1) * steps(i)) : Exit For
        Next
        Dim um As Double
        Select Case intFitClass
            Case 4 : um = 16 * Pow(Dm, 0.44)
            Case 5 : um = 11 * Pow(Dm, 0.41)
            Case 6 : um = 5.5 * Pow(Dm, 0.41)
            Case Else : um = 0
        End Select
        Return Round(um) / 1000.0R
    End Function

    ''' <summary>
    ''' Measuring pin diameter (mm) for metric involute splines that touches the flanks at the
    ''' reference circle: with basic space width pi m / 2, the pin centre angle is a + pi/(2 z) and
    ''' D_RE = d_b (tan(a + pi / (2 z)) - tan a).
    ''' </summary>
    Private Function PinAtPitchCircle(ByVal dblModule As Double, ByVal intNumberOfTeeth As Integer, ByVal dblPressureAngle As Double) As Double
        Dim a As Double = dblPressureAngle * DEG2RAD
        Dim db As Double = dblModule * intNumberOfTeeth * Cos(a)
        Return db * (Tan(a + PI / (2 * intNumberOfTeeth)) - Tan(a))
    End Function

    Public Function GetDRE_30DegreeModule(ByVal dblModule As Double, ByVal intNumberOfTeeth As Integer) As Double
        Return PinAtPitchCircle(dblModule, intNumberOfTeeth, 30)
    End Function

    Public Function GetDRE_375DegreeModule(ByVal dblModule As Double, ByVal intNumberOfTeeth As Integer) As Double
        Return PinAtPitchCircle(dblModule, intNumberOfTeeth, 37.5)
    End Function

    Public Function GetDRE_45DegreeModule(ByVal dblModule As Double, ByVal intNumberOfTeeth As Integer) As Double
        Return PinAtPitchCircle(dblModule, intNumberOfTeeth, 45)
    End Function

    Public Function GetDRE_30DegreeJIS(ByVal dblModule As Double, ByVal intNumberOfTeeth As Integer) As Double
        Return PinAtPitchCircle(dblModule, intNumberOfTeeth, 30)
    End Function

    Public Function GetDRE_375DegreeJIS(ByVal dblModule As Double, ByVal intNumberOfTeeth As Integer) As Double
        Return PinAtPitchCircle(dblModule, intNumberOfTeeth, 37.5)
    End Function

    Public Function GetDRE_45DegreeJIS(ByVal dblModule As Double, ByVal intNumberOfTeeth As Integer) As Double
        Return PinAtPitchCircle(dblModule, intNumberOfTeeth, 45)
    End Function
#End Region

End Module
