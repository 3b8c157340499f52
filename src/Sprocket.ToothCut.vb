' Builds a sprocket's geometry: silent-chain tooth dimensions from chain pitch and tooth count, a
' per-tooth outline drawn on a Graphics surface, and the feature set handed to CAD as a
' PartFeaturesALL. The dimensions feed one another: dblSC_E and dblPin/dblOPD lead into
' dblSC_TipRadius, that feeds dblRt and dblThk, and both of those feed dblBW. DrawToothCutASME and
' GetRtXY turn these into profile points. PartCAD chooses sketch entity collections by
' Chain_Number range, and colANSIRevolveEntities and colASMERevolveEntities supply the body
' cross-section revolved about the X axis. The properties shown cache nothing, so each read
' reflects the sprocket's current settings.
Imports System.ComponentModel
Imports System.Math
Imports GearTrax.Formulas

Partial Public Class Sprocket
    Inherits HubBore

#Region "Declarations"

    ''' <summary>
    ''' Written only by the setters of colANSIRevolveEntities and colASMERevolveEntities. Each
    ''' getter empties it item by item, then builds and returns a new collection without storing it
    ''' here. NonSerialized keeps it out of serialized sprocket data.
    ''' </summary>
    <NonSerialized()>
    Private m_colRevolveEntities As Collection

    ''' <summary>
    ''' Draws one silent-chain tooth outline per tooth around the axis: tip arc, flank line, root
    ''' fillet and root arc on one side, then the mirrored flank. The profile points are computed
    ''' once in the sketch frame, and every tooth reuses them with only its rotation changed.
    ''' Rotation arrives in radians; Scale is divided by sngZoom, which stays 1.
    ''' </summary>
    Public Shared Sub DrawToothCutASME(ByVal SP As Sprocket, ByVal myAP As AssyPosition, ByVal G As Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        Dim RtCntX, RtCntY, HalfToothAngle As Double
        ' Pt(k,0) is X and Pt(k,1) is Y of point k: 0 is the tip-arc center, 1 and 2 are the
        ' tip-arc ends, 3 is the root-fillet center, and 4 and 5 are the fillet ends on the flank
        ' and on the root line.
        Dim Pt(6, 1) As Double
        Dim dblY As Double = -myAP.dblY
        Dim sngZoom As Single = 1
        GetRtXY_SC(SP, RtCntX, RtCntY)
        ' Half the angular pitch; with 20 teeth, PI/20 is 9 degrees.
        HalfToothAngle = PI / SP.intNumberofTeeth
        'Tip radius center
        Pt(0, 0) = RtCntX
        Pt(0, 1) = RtCntY
        ' Tip-arc end on the half-tooth ray, dblRt out from the tip center.
        Pt(1, 0) = RtCntX + SP.dblRt * Cos(HalfToothAngle)
        Pt(1, 1) = RtCntY + SP.dblRt * Sin(HalfToothAngle)
        ' Flank end of the tip arc: the radius is turned from straight down by the side angle, so
        ' it is perpendicular to the flank direction (cos, sin of the side angle) and the flank
        ' line leaves this point tangent to the arc.
        Pt(2, 0) = RtCntX + SP.dblRt * Sin(SP.dblSC_SideAngle_Rad)
        Pt(2, 1) = RtCntY - Cos(SP.dblSC_SideAngle_Rad) * SP.dblRt
        'Root fillet
        Dim FilletOffset As Double = Tan((PI / 2 - SP.dblSC_SideAngle_Rad) / 2) * SP.dblRb
        ' Fillet center: Rb out from the root line in X and FilletOffset back from the corner in
        ' Y, so Pt(5) beside it is the tangent point on the root line.
        Pt(3, 1) = SP.dblBW / 2 - FilletOffset
        Pt(3, 0) = SP.MHD / 2 - SP.dblThk + SP.dblRb
        ' Tangent point on the flank, FilletOffset from the corner along the flank direction.
        Pt(4, 0) = SP.MHD / 2 - SP.dblThk + Cos(SP.dblSC_SideAngle_Rad) * FilletOffset
        Pt(4, 1) = SP.dblBW / 2 + Sin(SP.dblSC_SideAngle_Rad) * FilletOffset
        Pt(5, 1) = SP.dblBW / 2 - FilletOffset
        Pt(5, 0) = SP.MHD / 2 - SP.dblThk

        Dim dblAngle As Double
        For intTooth As Short = 0 To CShort(SP.intNumberofTeeth - 1)
            ' Degrees: 360/N per tooth plus Rotation converted from radians; tooth 3 of 20 with
            ' zero rotation gives 54. The arc calls are passed this value in degrees, while the
            ' line calls get it converted back to radians.
            dblAngle = (2 * PI) / SP.intNumberofTeeth * intTooth / (PI / 180) + Rotation / (PI / 180)
            DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, Pt(6, 0), Pt(6, 1), Pt(1, 0), Pt(1, 1), 0, 0, myAP.dblX, dblY, myAP.dblZ, sngEW, sngNS, CSng(dblAngle), 8, Scale / sngZoom, -1)
            DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, Pt(1, 0), Pt(1, 1), Pt(2, 0), Pt(2, 1), Pt(0, 0), Pt(0, 1), myAP.dblX, dblY, myAP.dblZ, sngEW, sngNS, CSng(dblAngle), 8, Scale / sngZoom, -1)
            DrawRoutines.DrawLine3dRev1(G, myPen, Pt(2, 0), Pt(2, 1), 0, Pt(4, 0), Pt(4, 1), 0, myAP.dblX, dblY, myAP.dblZ, sngEW, sngNS, CSng(dblAngle * (PI / 180)), Scale / sngZoom, 1)
            DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, Pt(4, 0), Pt(4, 1), Pt(5, 0), Pt(5, 1), Pt(3, 0), Pt(3, 1), myAP.dblX, dblY, myAP.dblZ, sngEW, sngNS, CSng(dblAngle), 8, Scale / sngZoom, 1)
            ' Root arc about the sketch origin, from Pt(5) to its mirror across the X axis.
            DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, Pt(5, 0), Pt(5, 1), Pt(5, 0), -Pt(5, 1), 0, 0, myAP.dblX, dblY, myAP.dblZ, sngEW, sngNS, CSng(dblAngle), 8, Scale / sngZoom, -1)
            ' The opposite flank is mirrored to land on a space center. With 20 teeth the 9° ray
            ' maps across the Y axis to 171°, which is 9 + 9·18 and so a space center. With 19
            ' teeth, 180 − 9.47 is not a space center, so the X-axis mirror to −9.47° is used
            ' instead.
            If IsOdd(SP.intNumberofTeeth) Then
                DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, Pt(4, 0), -Pt(4, 1), Pt(5, 0), -Pt(5, 1), Pt(3, 0), -Pt(3, 1), myAP.dblX, dblY, myAP.dblZ, sngEW, sngNS, CSng(dblAngle), 8, Scale / sngZoom, -1)
                DrawRoutines.DrawLine3dRev1(G, myPen, Pt(2, 0), -Pt(2, 1), 0, Pt(4, 0), -Pt(4, 1), 0, myAP.dblX, dblY, myAP.dblZ, sngEW, sngNS, CSng(dblAngle * (PI / 180)), Scale / sngZoom, 1)
                DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, Pt(1, 0), -Pt(1, 1), Pt(2, 0), -Pt(2, 1), Pt(0, 0), -Pt(0, 1), myAP.dblX, dblY, myAP.dblZ, sngEW, sngNS, CSng(dblAngle), 8, Scale / sngZoom, 1)
            Else
                DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, -Pt(4, 0), Pt(4, 1), -Pt(5, 0), Pt(5, 1), -Pt(3, 0), Pt(3, 1), myAP.dblX, dblY, myAP.dblZ, sngEW, sngNS, CSng(dblAngle), 8, Scale / sngZoom, -1)
                DrawRoutines.DrawLine3dRev1(G, myPen, -Pt(2, 0), Pt(2, 1), 0, -Pt(4, 0), Pt(4, 1), 0, myAP.dblX, dblY, myAP.dblZ, sngEW, sngNS, CSng(dblAngle * (PI / 180)), Scale / sngZoom, 1)
                DrawRoutines.DrawArc3dByCSE(G, myPen, "Z"c, -Pt(1, 0), Pt(1, 1), -Pt(2, 0), Pt(2, 1), -Pt(0, 0), Pt(0, 1), myAP.dblX, dblY, myAP.dblZ, sngEW, sngNS, CSng(dblAngle), 8, Scale / sngZoom, 1)
            End If
        Next
    End Sub

    <Browsable(False)>
    Public ReadOnly Property dblThk() As Double
        Get
            ' Both terms are in inches (pitch / Inch) and share cot(PI/N), which cancels. The
            ' result is 0.47·pitch + (tip radius in inches − 0.04)·pitch, converted back by Inch.
            ' With Inch = 1, pitch 0.5 and tip radius 0.1, that is 0.235 + 0.03 = 0.265.
            Dim dblRoot As Double = (dblChainPitch / Inch) * (Cotan((PI / intNumberofTeeth)) - 1.16)
            Dim dblTip As Double = (dblChainPitch / Inch) * (Cotan((PI / intNumberofTeeth)) - 0.22)
            ' Only the 0.1875-pitch and 4.76 mm silent chains use the smaller 0.016 allowance.
            If (Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_1875_Pitch) Or (Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_4_76mm_Pitch) Then
                dblTip += (dblSC_TipRadius(Me) / Inch - 0.016) * dblChainPitch * 2 / Inch
            Else
                dblTip += (dblSC_TipRadius(Me) / Inch - 0.04) * dblChainPitch * 2 / Inch
            End If
            dblThk = (dblTip - dblRoot) / 2 * Inch
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblBW() As Double
        Get
            ' Half of dblSC_E in inches, the radius of the tip-arc center that GetRtXY_SC also
            ' places.
            Dim z As Double = (dblSC_E(Me) / Inch) * 0.5
            ' Despite its name, x is a sketch Y value: the tip center's Y minus Rt/cos(side
            ' angle), which is where a line tangent to the tip arc along the flank crosses the tip
            ' center's X.
            Dim x As Double = (z * Sin(PI / intNumberofTeeth)) - (dblRt / Inch / Cos(dblSC_SideAngle_Rad))
            ' y is the drop in X from the tip center to the root line at MHD/2 − dblThk.
            Dim y As Double = (z * Cos(PI / intNumberofTeeth)) - ((MHD / 2 / Inch) - (dblThk / Inch))
            ' Following the flank down by y lowers its Y by y·tan(side angle). The remainder is
            ' the half-width between flanks at the root line, which is doubled and converted back
            ' by Inch.
            dblBW = (x - (y * Tan(dblSC_SideAngle_Rad))) * 2 * Inch
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblRt() As Double
        Get
            ' Chain numbers 67 through 83 use half the pitch as the tip radius. PartCAD uses the
            ' same range to pick the B92 tooth sketch and to turn off the geometric pattern.
            If (Chain_Number >= 67 And Chain_Number <= 83) = True Then
                dblRt = 0.5 * dblChainPitch
            Else
                dblRt = dblSC_TipRadius(Me)
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblRb() As Double
        Get
            ' Both branches give 0.1·pitch, so the root fillet radius is 0.1·pitch for every
            ' chain.
            If (Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_1875_Pitch) Or (Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_9_52mm_Pitch) Then
                dblRb = 0.1 * dblChainPitch
            Else
                dblRb = 0.1 * dblChainPitch
            End If
        End Get
    End Property

    ''' <summary>
    ''' Places a tip-arc center by intersecting a line with a circle of radius MHD/2 − dblRt about
    ''' the axis, working from dblPA in degrees. e is the line's start offset: root radius, minus
    ''' the root half-width over tan(PA/2), minus Rt·sin(PA/2). b, Slope and m give the rest of the
    ''' line.
    ''' </summary>
    Public Shared Sub GetRtXY(ByVal SP As Sprocket, ByRef RtCntX As Double, ByRef RtCntY As Double)
        Dim PA As Double = SP.dblPA
        Dim e As Double
        e = ((SP.MHD / 2) - SP.dblThk) - (SP.dblBW / 2) / Tan((PA / 2) * (PI / 180)) - Sin((PA / 2) * (PI / 180)) * SP.dblRt

        Dim Slope As Double = Cos((PA / 2) * (PI / 180))
        Dim b As Double = Cos((PA / 2) * (PI / 180)) * SP.dblRt
        Dim m As Double = Sin((PA / 2) * (PI / 180))
        Dim n As Double = (SP.MHD / 2 - SP.dblRt) ^ 2
        'Line Circle intersection
        On Error Resume Next

        ' Ans is the larger root t of (e + Slope·t)² + (b + m·t)² = n. Because Slope² + m² = 1,
        ' the denominator is always 2.
        Dim Ans As Double = (-(2 * e * Slope + 2 * b * m) + Sqrt((2 * e * Slope + 2 * b * m) ^ 2 - 4 * (Slope ^ 2 + m ^ 2) * (e ^ 2 + b ^ 2 - n))) / (2 * (Slope ^ 2 + m ^ 2))
        On Error GoTo 0
        ' The result is b and e advanced by Ans along the side-angle direction.
        RtCntX = (Ans * Sin((SP.dblSC_SideAngle_Rad))) + b
        RtCntY = e + (Cos((SP.dblSC_SideAngle_Rad))) * Ans
    End Sub

    ''' <summary>
    ''' Tip-center diameter: pitch·(cot(PI/N) − 0.22). With 20 teeth cot(9°) ≈ 6.314, so E ≈
    ''' 6.094·pitch.
    ''' </summary>
    Public Shared Function dblSC_E(ByVal SP As Sprocket) As Double
        dblSC_E = SP.dblChainPitch * (Cotan(PI / SP.intNumberofTeeth) - 0.22)
    End Function

    ''' <summary>
    ''' Tip radius: the distance from the tip center (P5, P6) to the crossing of two construction
    ''' lines. Line one passes 0.3125·pitch from (R, 0) along (−sin β, cos β) and runs along (cos β,
    ''' sin β). Line two passes through the tip center and runs along (sin β, −cos β). The 0.1 steps
    ''' only give each line a second point, so their size does not change the result.
    ''' </summary>
    Public Shared Function dblSC_TipRadius(ByVal SP As Sprocket) As Double
        ' OPD includes one pin diameter, so R is the radius to a pin center.
        Dim R As Double = (SP.dblOPD - SP.dblPin) / 2
        ' With 20 teeth, (60° − 18°)/2 = 21°. Beta is zero at 6 teeth and negative below that.
        Dim Beta As Double = ((PI / 3) - (2 * PI / SP.intNumberofTeeth)) / 2

        Dim P1 As Double = R - (Sin(Beta) * (0.3125 * SP.dblChainPitch))
        Dim P2 As Double = Cos(Beta) * (0.3125 * SP.dblChainPitch)
        Dim P3 As Double = P1 + Cos(Beta) * 0.1
        Dim P4 As Double = P2 + Sin(Beta) * 0.1

        'for second circle
        Dim HalfAngle As Double = PI / SP.intNumberofTeeth
        Dim P5 As Double = dblSC_E(SP) * Cos(HalfAngle) / 2
        Dim P6 As Double = dblSC_E(SP) * Sin(HalfAngle) / 2
        Dim P7 As Double = P5 + Sin(Beta) * 0.1
        Dim P8 As Double = P6 - Cos(Beta) * 0.1

        Dim X1, Y1 As Double
        'Function for calculating the intersection of two lines
        GetIntersection(P1, P2, P3, P4, P5, P6, P7, P8, X1, Y1)
        dblSC_TipRadius = Sqrt((X1 - P5) ^ 2 + (Y1 - P6) ^ 2) 'distance between circle center and the intersection point
    End Function

    ''' <summary>
    ''' Measurement over pins: pitch diameter minus c·pitch·csc(PA − PI/N), plus one pin diameter. c
    ''' is 0.16 for the two small-pitch silent chains and 0.125 otherwise, and dblPA is converted
    ''' from degrees first. For odd tooth counts the reduced diameter is first scaled by cos(90°/N),
    ''' about 0.9966 for 19 teeth.
    ''' </summary>
    Private Function dblOPD() As Double
        If (Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_1875_Pitch) Or (Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_4_76mm_Pitch) Then
            If IsEven(intNumberofTeeth) = True Then
                dblOPD = dblPitchDiameter - (0.16 * dblChainPitch * CSC((dblPA * (PI / 180)) - (PI / intNumberofTeeth))) + dblPin()
            Else
                Dim TempMult As Double = Cos(((PI / 2) / intNumberofTeeth))
                Dim dblTempOPD As Double = dblPitchDiameter - (0.16 * dblChainPitch * CSC((dblPA * (PI / 180)) - (PI / intNumberofTeeth)))
                dblOPD = (TempMult * dblTempOPD) + dblPin()
            End If
        Else
            If IsEven(intNumberofTeeth) = True Then
                dblOPD = dblPitchDiameter - (0.125 * dblChainPitch * CSC((dblPA * (PI / 180)) - (PI / intNumberofTeeth))) + dblPin()
            Else
                Dim TempMult As Double = Cos(((PI / 2) / intNumberofTeeth))
                Dim dblTempOPD As Double = dblPitchDiameter - (0.125 * dblChainPitch * CSC((dblPA * (PI / 180)) - (PI / intNumberofTeeth)))
                dblOPD = (TempMult * dblTempOPD) + dblPin()
            End If
        End If
    End Function

    ''' <summary>
    ''' Fixed pin diameters for the 0.1875-pitch chain and its 4.76 mm form (the second is the first
    ''' times 25.4); every other chain uses 5/8 of the pitch.
    ''' </summary>
    Public Function dblPin() As Double
        If (Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_1875_Pitch) Then
            dblPin = 0.1250625
        ElseIf (Chain_Number = ChainNumber.ASME_B29_2M_2007_Silent_Chain_4_76mm_Pitch) Then
            dblPin = 3.1765874999999997
        Else
            dblPin = dblChainPitch * (5 / 8)
        End If
    End Function

    ''' <summary>
    ''' Tip-arc center at half of dblSC_E on the half-pitch ray. With 20 teeth and pitch 0.5, E ≈
    ''' 3.047, giving about (1.505, 0.238).
    ''' </summary>
    Public Shared Sub GetRtXY_SC(ByVal SP As Sprocket, ByRef RtCntX As Double, ByRef RtCntY As Double)
        Dim E As Double = dblSC_E(SP)
        Dim PA As Double = PI / SP.intNumberofTeeth
        RtCntX = E / 2 * Cos(PA)
        RtCntY = E / 2 * Sin(PA)
    End Sub

    ''' <summary>
    ''' Builds the CAD feature set: a 360° revolve of the body section on the Right plane, a tooth
    ''' extrude-cut on the Front plane, a circular pattern of that cut, two hub revolves, a bore
    ''' revolve cut and a keyway cut. myAP may be Nothing; it matters only when the part is joined
    ''' to another component.
    ''' </summary>
    Public ReadOnly Property PartCAD(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            Dim degrees As Single = 360

            Dim myPart As New PartFeaturesALL
            myPart.Units = Inch
            myPart.PartName = strName

            'Set revolve axis
            Dim SplineAxis As New LineCI
            SplineAxis.Xs = 0#
            SplineAxis.Ys = 0.0#
            SplineAxis.Xe = 1#
            SplineAxis.Ye = 0#
            SplineAxis.Restraint(0) = EntitiesCI.Restraints.Fixed
            SplineAxis.Construction = True

            myPart.SketchRevolveBase.Axis = SplineAxis
            myPart.SketchRevolveBase.Name = strName
            myPart.SketchRevolveBase.Degrees = degrees
            myPart.SketchRevolveBase.IsCut = False

            myPart.SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            myPart.SketchExtrudeTooth.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            ' The cut extends half the total width each way, spanning all strands.
            myPart.SketchExtrudeTooth.Depth1 = dblSprocketWidthTotal / 2
            myPart.SketchExtrudeTooth.Depth2 = dblSprocketWidthTotal / 2
            myPart.SketchExtrudeTooth.IsCut = True
            myPart.SketchExtrudeTooth.intSideSE = 2

            ' Chain_Number ranges select the sketches: below 29 is ANSI, 29 to 44 is ASME silent
            ' chain, and 67 to 83 uses the ANSI body with the B92 tooth. Everything else,
            ' including 45 to 66 and above 83, is DIN.
            If Chain_Number < 29 Then
                myPart.SketchRevolveBase.SketchCI.Entities = colANSIRevolveEntities
                myPart.SketchExtrudeTooth.SketchCI.Entities = colANSIToothEntities(blnForDXF)
            ElseIf Chain_Number < 45 Then
                myPart.SketchRevolveBase.SketchCI.Entities = colASMERevolveEntities
                myPart.SketchExtrudeTooth.SketchCI.Entities = colASMESilentChainToothEntities(blnForDXF)
            ElseIf (Chain_Number >= 67 And Chain_Number <= 74) = True Then
                myPart.SketchRevolveBase.SketchCI.Entities = colANSIRevolveEntities
                myPart.SketchExtrudeTooth.SketchCI.Entities = colASME_B92_10M_15M_ToothEntities(blnForDXF)
            ElseIf (Chain_Number >= 75 And Chain_Number <= 83) = True Then
                myPart.SketchRevolveBase.SketchCI.Entities = colANSIRevolveEntities
                myPart.SketchExtrudeTooth.SketchCI.Entities = colASME_B92_10M_15M_ToothEntities(blnForDXF)
            Else
                myPart.SketchRevolveBase.SketchCI.Entities = colDINRevolveEntities
                myPart.SketchExtrudeTooth.SketchCI.Entities = colDINToothEntities(blnForDXF)
            End If

            myPart.SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName
            myPart.SketchExtrudeTooth.SketchCI.SketchName = "SketchTooth" & strName
            myPart.SketchExtrudeTooth.Name = "ToothExtrudeCut" & strName

            Dim ToothOffset As Double
            Dim objOtherGear As Object = Nothing
            If Not myAP Is Nothing Then objOtherGear = myAP.objComponent
            If Not objOtherGear Is Nothing Then
                If myAP.intMateType = MateType.Joined_Part_Side_1 Or myAP.intMateType = MateType.Joined_Part_Side_2 Then
                    Dim OtherGearPart As Object = objOtherGear
                    ' Late-bound through Object. The other part's mid-plane is divided by its Inch
                    ' and multiplied by this part's Inch, so both are in this part's units before
                    ' they are added. Side 2 reverses the sign.
                    ToothOffset = dblMidPlane + OtherGearPart.dblMidPlane / OtherGearPart.Inch * Inch

                    If myAP.intMateType = MateType.Joined_Part_Side_2 Then
                        ToothOffset = -ToothOffset
                    End If
                End If
            End If
            ' Stays 0 unless the part is joined on side 1 or 2.
            myPart.SketchExtrudeTooth.Offset = ToothOffset

            myPart.Pattern.Name = "Pattern" & strName
            myPart.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
            ' Radians per tooth; 20 teeth give PI/10.
            myPart.Pattern.RepeatIncrement = 2 * PI / intNumberofTeeth
            myPart.Pattern.dblPatternRadius = dblPitchDiameter / 2
            myPart.Pattern.PatternType = EntitiesCI.PatternType.Circular
            myPart.Pattern.TeethToPattern = intTeethToPattern
            If (Chain_Number >= 67 And Chain_Number <= 83) = True Then
                myPart.Pattern.blnGeoPattern = False
            Else
                myPart.Pattern.blnGeoPattern = True
            End If

            myPart.HubRevolve1.SketchCI.Entities = colHubRevolveEntities(1, dblMidPlane)
            myPart.HubRevolve1.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            myPart.HubRevolve1.SketchCI.SketchName = "HubSketchSide1"
            myPart.HubRevolve1.Name = "HubRevolve1"
            myPart.HubRevolve1.Degrees = degrees
            ' A hub length of zero or less turns the hub revolve into a cut instead of a boss.
            If HubLen(1) > 0 Then myPart.HubRevolve1.IsCut = False Else myPart.HubRevolve1.IsCut = True

            myPart.HubRevolve2.SketchCI.Entities = colHubRevolveEntities(2, dblMidPlane)
            myPart.HubRevolve2.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            myPart.HubRevolve2.SketchCI.SketchName = "HubSketchSide2"
            myPart.HubRevolve2.Name = "HubRevolve2"
            myPart.HubRevolve2.Degrees = degrees
            If HubLen(2) > 0 Then myPart.HubRevolve2.IsCut = False Else myPart.HubRevolve2.IsCut = True

            ' The bore cut revolves about the same axis as the body.
            myPart.TaperBoreRevolve.SketchCI.Entities = colBoreCutRevolveEntities(Me, 0)
            myPart.TaperBoreRevolve.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            myPart.TaperBoreRevolve.SketchCI.SketchName = "BoreRevolveSketch"
            myPart.TaperBoreRevolve.Axis = SplineAxis
            myPart.TaperBoreRevolve.Degrees = degrees
            myPart.TaperBoreRevolve.IsCut = True
            myPart.TaperBoreRevolve.Name = "BoreRevolveCut"

            myPart.objBore = Formulas.GetChildBoreObject(Me)
            myPart.AuxiliarySketch.SketchCI.Entities = colAuxiliarySketch
            myPart.AuxiliarySketch.SketchCI.SketchName = "AuxiliarySketch" & strName
            myPart.AuxiliarySketch.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            myPart.AuxiliarySketch.Depth1 = 0
            myPart.AuxiliarySketch.Depth2 = 0

            myPart.Keyway.SketchCI.Entities = colKeyway(Me, 0)

            myPart.Keyway.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            myPart.Keyway.SketchCI.SketchName = "KeywaySketch"
            myPart.Keyway.Name = "Keyway"
            myPart.Keyway.IsCut = True

            Return myPart
        End Get
    End Property

    ''' <summary>
    ''' Half-section of a multi-strand ANSI sprocket body, rebuilt on every read. Each strand,
    ''' shifted K(intSeries)·i along X from −SiWidth, adds a side line, a chamfer up by g over h1,
    ''' the outside-diameter line and a chamfer down. The last strand then closes to the axis; any
    ''' other strand drops to MHD/2 and adds a relief line to the next strand.
    ''' </summary>
    <Browsable(False)>
    Public Property colANSIRevolveEntities() As Collection
        Get
            Dim i As Short

            'Sketch entities for latest sketch change
            Dim SiWidth As Single = dblSprocketWidthTotal / 2
            Dim SiInch As Double = Inch
            Dim RingTh As Double = OD / 2
            Dim RimInset As Double = h1
            Dim SerWidth As Double
            Dim StartPlus As Single

            Dim myLine As LineCI

            ' Collection is 1-based and shifts down after each removal, so removing item 1 Count
            ' times empties it. The loop bound is read once at the start.
            If Not m_colRevolveEntities Is Nothing Then
                For i = 1 To m_colRevolveEntities.Count
                    m_colRevolveEntities.Remove(1)
                Next
            End If

            myLine = New LineCI
            Dim colRevolveEntities As New Collection

            For i = 0 To intNumberOfStrands - 1
                SerWidth = K(intSeries)
                StartPlus = K(intSeries) * i
                'Draw line for flange width
                If i = 0 Then
                    colRevolveEntities.Add(New LineCI, , , )

                    myLine = CType(colRevolveEntities.Item(colRevolveEntities.Count), LineCI)
                    myLine.Xs = -SiWidth + StartPlus
                    myLine.Ys = 0
                    myLine.Xe = -SiWidth + StartPlus
                    myLine.Ye = OD / 2 - h1
                    myLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                    myLine.DimOrient(0) = EntitiesCI.DimensionOrient.Horizontal
                    myLine.DimensionPartner(0) = 0
                    myLine.DimensionName(0) = "SprocketSide1"
                    myLine.DimX(0) = myLine.Ye / 2
                    myLine.DimY(0) = myLine.Xe * 2
                Else
                    colRevolveEntities.Add(New LineCI, , , )
                    myLine = CType(colRevolveEntities.Item(colRevolveEntities.Count), LineCI)
                    myLine.Xs = -SiWidth + StartPlus
                    myLine.Ys = MHD / 2
                    myLine.Xe = -SiWidth + StartPlus
                    myLine.Ye = OD / 2 - h1
                    myLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                    myLine.DimOrient(0) = EntitiesCI.DimensionOrient.Equal
                    myLine.DimensionPartner(0) = 2
                End If

                'Draw line for flange chamfer
                colRevolveEntities.Add(New LineCI, , , )
                myLine = CType(colRevolveEntities.Item(colRevolveEntities.Count), LineCI)
                myLine.Xs = -SiWidth + StartPlus
                myLine.Ys = OD / 2 - h1
                myLine.Xe = -SiWidth + g + StartPlus
                myLine.Ye = OD / 2

                ' The first strand carries the named chamfer dimensions; later strands tie theirs
                ' to partner index 6 with Equal and Parallel.
                If i = 0 Then
                    myLine.DimOrient(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    myLine.DimensionName(0) = "SprocketChamferX"
                    myLine.DimX(0) = myLine.Ye * 2
                    myLine.DimY(0) = (myLine.Xe + myLine.Xs) / 2
                    myLine.DimOrient(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    myLine.DimensionName(1) = "SprocketChamferY"
                    myLine.DimX(1) = (myLine.Ys + myLine.Ye) / 2
                    myLine.DimY(1) = myLine.Xs * 4
                Else
                    myLine.DimOrient(0) = EntitiesCI.DimensionOrient.Equal
                    myLine.DimensionPartner(0) = 6
                    myLine.DimOrient(1) = EntitiesCI.DimensionOrient.Parallel
                    myLine.DimensionPartner(1) = 6
                End If

                'Draw line for outside diameter
                colRevolveEntities.Add(New LineCI, , , )
                myLine = CType(colRevolveEntities.Item(colRevolveEntities.Count), LineCI)
                myLine.Xs = -SiWidth + g + StartPlus
                myLine.Ys = OD / 2
                myLine.Xe = -SiWidth + dblSprocketWidth - g + StartPlus
                myLine.Ye = OD / 2
                myLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                If i = 0 Then
                    myLine.DimOrient(0) = EntitiesCI.DimensionOrient.Vertical
                    myLine.DimensionPartner(0) = 0
                    myLine.DimensionName(0) = "SprocketOutsideRadius"
                    myLine.DimX(0) = myLine.Ye * 6
                    myLine.DimY(0) = myLine.Xs / 2
                    myLine.DimOrient(1) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    myLine.DimensionName(1) = "SprocketTipLength"
                    myLine.DimX(1) = 0
                    myLine.DimY(1) = myLine.Ys * 2
                Else
                    myLine.DimOrient(0) = EntitiesCI.DimensionOrient.Equal
                    myLine.DimensionPartner(0) = 6
                    myLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                End If

                'Draw line for flange chamfer
                colRevolveEntities.Add(New LineCI, , , )
                myLine = CType(colRevolveEntities.Item(colRevolveEntities.Count), LineCI)
                myLine.Xs = -SiWidth + dblSprocketWidth - g + StartPlus
                myLine.Ys = OD / 2
                myLine.Xe = -SiWidth + dblSprocketWidth + StartPlus
                myLine.Ye = OD / 2 - h1

                If i = 0 Then
                    myLine.DimOrient(0) = EntitiesCI.DimensionOrient.Equal
                    myLine.DimensionPartner(0) = 2
                Else
                    myLine.DimOrient(0) = EntitiesCI.DimensionOrient.Equal
                    myLine.DimensionPartner(0) = 6
                    myLine.DimOrient(1) = EntitiesCI.DimensionOrient.Parallel
                    myLine.DimensionPartner(1) = 6
                End If
                'Draw line for flange width
                If i = intNumberOfStrands - 1 Then
                    colRevolveEntities.Add(New LineCI, , , )
                    myLine = CType(colRevolveEntities.Item(colRevolveEntities.Count), LineCI)
                    myLine.Xs = -SiWidth + dblSprocketWidth + StartPlus
                    myLine.Ys = OD / 2 - h1
                    myLine.Xe = -SiWidth + dblSprocketWidth + StartPlus
                    myLine.Ye = 0
                    myLine.Restraint(0) = EntitiesCI.Restraints.Vertical

                    If intNumberOfStrands = 1 Then
                        myLine.DimOrient(0) = EntitiesCI.DimensionOrient.Horizontal
                        myLine.DimensionPartner(0) = 0
                        myLine.DimensionName(0) = "SprocketSide2"
                        myLine.DimX(0) = myLine.Ye / 2
                        myLine.DimY(0) = myLine.Xe * 2
                    End If
                Else

                    'Draw line between teeth (between sprockets)
                    colRevolveEntities.Add(New LineCI, , , )
                    myLine = CType(colRevolveEntities.Item(colRevolveEntities.Count), LineCI)
                    myLine.Xs = -SiWidth + dblSprocketWidth + StartPlus
                    myLine.Ys = OD / 2 - h1
                    myLine.Xe = -SiWidth + dblSprocketWidth + StartPlus
                    myLine.Ye = MHD / 2
                    myLine.Restraint(0) = EntitiesCI.Restraints.Vertical

                    If i = 0 Then
                        myLine.DimOrient(0) = EntitiesCI.DimensionOrient.Horizontal
                        myLine.DimensionPartner(0) = 4
                        myLine.DimensionName(0) = "SprocketPlateWidth"
                    End If

                    'Draw line for minor diameter
                    colRevolveEntities.Add(New LineCI, , , )
                    myLine = CType(colRevolveEntities.Item(colRevolveEntities.Count), LineCI)
                    myLine.Xs = -SiWidth + dblSprocketWidth + StartPlus
                    myLine.Ys = MHD / 2
                    ' Ends at −SiWidth + K·(i+1), exactly where the next strand's side line
                    ' starts.
                    myLine.Xe = -SiWidth + K(intSeries) + StartPlus
                    myLine.Ye = MHD / 2
                    myLine.Restraint(0) = EntitiesCI.Restraints.Horizontal

                    If i = 0 Then
                        myLine.DimOrient(0) = EntitiesCI.DimensionOrient.Vertical
                        myLine.DimensionPartner(0) = 0
                        myLine.DimensionName(0) = "SprocketReliefRadius"
                        myLine.DimOrient(1) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                        myLine.DimensionName(1) = "SprocketReliefWidth"
                    Else
                        myLine.DimOrient(0) = EntitiesCI.DimensionOrient.Colinear
                        myLine.DimensionPartner(0) = 6
                        myLine.DimOrient(1) = EntitiesCI.DimensionOrient.Equal
                        myLine.DimensionPartner(1) = 6
                    End If
                End If
            Next
            'Draw line for center line
            colRevolveEntities.Add(New LineCI, , , )
            myLine = CType(colRevolveEntities.Item(colRevolveEntities.Count), LineCI)
            ' StartPlus still holds the last strand's offset, so the centerline starts where the
            ' closing side met the axis and runs back to −SiWidth to close the loop. With two
            ' strands it starts at −SiWidth + dblSprocketWidth + K.
            myLine.Xs = -SiWidth + dblSprocketWidth + StartPlus
            myLine.Ys = 0
            myLine.Xe = -SiWidth
            myLine.Ye = 0
            myLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
            myLine.Restraint(1) = EntitiesCI.Restraints.Fixed

            Return colRevolveEntities

        End Get

        Set(ByVal Value As Collection)
            ' Stores into m_colRevolveEntities; the getter never reads it back.
            m_colRevolveEntities = Value
        End Set
    End Property

    ''' <summary>
    ''' ASME body section: a closed rectangle from −SiWidth to SiWidth and from the axis up to
    ''' MHD/2, built as right side, top, left side, then axis. The teeth come from the separate
    ''' tooth cut.
    ''' </summary>
    <Browsable(False)>
    Public Property colASMERevolveEntities() As Collection
        Get
            'Sketch entities for latest sketch change
            Dim SiWidth As Single = dblSprocketWidthTotal / 2
            Dim SiInch As Double = Inch

            ' Empties the shared field the same way as colANSIRevolveEntities does.
            If Not m_colRevolveEntities Is Nothing Then
                For i As Short = 1 To m_colRevolveEntities.Count
                    m_colRevolveEntities.Remove(1)
                Next
            End If

            Dim myLine As New LineCI
            Dim colRevolveEntities As New Collection
            colRevolveEntities.Add(New LineCI, , , )
            myLine = CType(colRevolveEntities.Item(colRevolveEntities.Count), LineCI)
            myLine.Xs = SiWidth
            myLine.Ys = 0
            myLine.Xe = SiWidth
            myLine.Ye = MHD / 2
            'Draw line for face width
            colRevolveEntities.Add(New LineCI, , , )
            myLine = CType(colRevolveEntities.Item(colRevolveEntities.Count), LineCI)
            myLine.Xs = SiWidth
            myLine.Ys = MHD / 2
            myLine.Xe = -SiWidth
            myLine.Ye = MHD / 2
            myLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
            'Draw line for relief
            colRevolveEntities.Add(New LineCI, , , )
            myLine = CType(colRevolveEntities.Item(colRevolveEntities.Count), LineCI)
            myLine.Xs = -SiWidth
            myLine.Ys = MHD / 2
            myLine.Xe = -SiWidth
            myLine.Ye = 0
            'Draw line for center line
            colRevolveEntities.Add(New LineCI, , , )
            myLine = CType(colRevolveEntities.Item(colRevolveEntities.Count), LineCI)
            myLine.Xs = -SiWidth
            myLine.Ys = 0
            myLine.Xe = SiWidth
            myLine.Ye = 0
            Return colRevolveEntities
        End Get

        Set(ByVal Value As Collection)
            m_colRevolveEntities = Value
        End Set
    End Property

#End Region

End Class
