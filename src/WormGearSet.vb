Option Explicit On

Imports System.ComponentModel
Imports GearTrax.OrderedPropertyGrid

''' <summary>
''' A cylindrical worm and its wheel as one component (tab 5). The hub data of HubBore belongs to
''' the wheel; the worm keeps its own bore and keyway. Stored are the tooth counts, the module (axial
''' or normal, by Gear_System), the pressure angle, the worm pitch diameter and the coefficients;
''' lead, lead angle, pitches, diameters, centre distance and thicknesses are worked out on each
''' read (DIN 3975 / AGMA 6022 proportions). The wheel's transverse module equals the worm's axial
''' module, so d2 = z2 mx and a = (d1 + d2)/2 + x2 mx. Lengths are in the component's units.
''' </summary>
<Serializable()> Public Class WormGearSet
    Inherits Materials

#Region "Enums"
    ''' <summary>
    ''' Custom_Coefficients unlocks the coefficient and pressure angle boxes (DefaultGTX.UpdateTABs).
    ''' </summary>
    Public Enum Standards
        AGMA_6022 = 0
        DIN_3975 = 1
        Custom_Coefficients = 2
    End Enum
    ''' <summary>
    ''' Whether the module and pressure angle typed are the worm's axial or normal values.
    ''' </summary>
    Public Enum GearSystem
        Axial_Module = 0
        Normal_Module = 1
    End Enum
    ''' <summary>
    ''' Worm flank forms of DIN 3972: ZA straight in the axial section, ZN straight in the normal
    ''' section, ZI involute helicoid, ZK cut by a conical disk.
    ''' </summary>
    Public Enum DIN3972Profiles
        ZA = 0
        ZN = 1
        ZI = 2
        ZK = 3
    End Enum
    Public Enum Enveloping
        Single_Enveloping = 0
        Double_Enveloping = 1
    End Enum
    Public Enum Direction
        Right_Hand = 0
        Left_Hand = 1
    End Enum
    Public Enum TeethToPattern
        All
        First_10
        None
    End Enum
    ''' <summary>
    ''' Loft cuts the wheel teeth from transverse sections; Cavity subtracts the worm swept around
    ''' the wheel (CreateAdvanceWormGearRev1, PRO only).
    ''' </summary>
    Public Enum CutMethod
        Loft = 0
        Cavity = 1
    End Enum
    ''' <summary>What "Create in CAD" builds.</summary>
    Public Enum CreateWormWheel
        Both_models_and_assembly = 0
        Both_models_only = 1
        Worm_Only = 2
        Wheel_Only = 3
    End Enum
#End Region

#Region "Variables"
    Private m_intTeeth As Short = 30                    'wheel teeth z2
    Private m_intThreads As Short = 1                   'worm starts z1
    Private m_dblModule As Double = 2.0#                'mm, axial or normal by m_enmSystem
    Private m_dblPressureAngle As Double = 20.0#        'degrees, axial or normal by m_enmSystem
    Private m_dblWormPitchDiameter As Double            '0 = q 10 times the axial module
    Private m_enmStandard As Standards = Standards.DIN_3975
    Private m_enmSystem As GearSystem = GearSystem.Axial_Module
    Private m_enmProfile As DIN3972Profiles = DIN3972Profiles.ZA
    Private m_enmEnveloping As Enveloping = Enveloping.Single_Enveloping
    Private m_enmDirection As Direction = Direction.Right_Hand
    Private m_enmTeethToPattern As TeethToPattern = TeethToPattern.All
    Private m_enmCutMethod As CutMethod = CutMethod.Loft
    Private m_enmCreate As CreateWormWheel = CreateWormWheel.Both_models_only
    Private m_KeywayPosition As KeywayPos
    Private m_dblCoefAddendum As Double = 1.0#, m_dblCoefClearance As Double = 0.2#, m_dblCoefFillet As Double = 0.2#
    Private m_dblX1 As Double, m_dblX2 As Double       'profile shift coefficients worm, wheel
    Private m_dblBacklashWorm As Double, m_dblBacklashGear As Double
    Private m_dblFaceWidth As Double, m_dblWormLength As Double   '0 = standard value
    Private m_dblCrowningDrop As Double
    Private m_dblPinDiameter As Double                 '0 = best wire size
    <System.Runtime.Serialization.OptionalField()> Private m_dblBallDiameter As Double   '0 = the wire size
    Private m_dblAdvancedTweek As Double = 1.0#
    Private m_intNumOfSketches As Short = 9
    Private m_dblBoreWorm As Double, m_dblBoreWormChamfer As Double
    Private m_KeywayWorm As HubBore.BoreKeyway = HubBore.BoreKeyway.None
    Private m_dblKeyDepthWorm As Double, m_dblKeyWidthWorm As Double

    Public Annotation As New AnnotationWorm
#End Region

    Public Sub New(ByVal Name As String)
        strName = Name
    End Sub

#Region "Computed values (numbers)"
    ''' <summary>
    ''' Lead angle γ of the worm in radians. With an axial module, tan γ = z1 mx / d1; with a normal
    ''' module, sin γ = z1 mn / d1.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblLeadAngle() As Double
        Get
            ' m_dblModule is held in mm; dividing by 25.4 and multiplying by Inch brings it into
            ' the component's length units, the factor Modular divides out again for display.
            Dim m As Double = m_dblModule / 25.4# * Inch
            ' Normal system: sin γ = z1 mn / d1, clamped at 1 so Asin stays defined.
            ' dblWormPitchDiameter reads m_dblModule directly, never dblModuleAxial or
            ' dblLeadAngle, so the two properties do not call each other in a loop.
            If m_enmSystem = GearSystem.Normal_Module Then Return Math.Asin(Math.Min(1, m_intThreads * m / dblWormPitchDiameter))
            ' Axial system with the defaults (one start, 2 mm, d1 = 10 mx = 20 mm): tan γ = 2 / 20
            ' = 0.1, so γ ≈ 0.0997 rad ≈ 5.711°.
            Return Math.Atan(m_intThreads * m / dblWormPitchDiameter)
        End Get
    End Property

    ''' <summary>
    ''' Axial module of the worm (= transverse module of the wheel) in the component's units.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblModuleAxial() As Double
        Get
            Dim m As Double = m_dblModule / 25.4# * Inch
            ' Normal system with the default diameter: d1 = 2·√101 ≈ 20.100 mm and γ ≈ 5.711°, so
            ' mx = 2 / 0.99504 ≈ 2.010 mm. That makes d1 = 10 mx again, so q = 10 holds in both
            ' systems.
            If m_enmSystem = GearSystem.Normal_Module Then Return m / Math.Cos(dblLeadAngle)
            Return m
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblModuleNormal() As Double
        Get
            ' In the normal system this returns the stored module unchanged (mn / cos γ · cos γ).
            ' In the axial system it is mx cos γ, about 2 × 0.99504 ≈ 1.990 mm for the defaults.
            Return dblModuleAxial * Math.Cos(dblLeadAngle)
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblAxialPitch() As Double
        Get
            ' Every pitch, lead and thickness below is built on this, 2π ≈ 6.283 mm for a 2 mm
            ' axial module.
            Return Math.PI * dblModuleAxial
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblNormalPitch() As Double
        Get
            ' Axial pitch projected normal to the thread: 6.283 × 0.99504 ≈ 6.252 mm for the
            ' defaults.
            Return dblAxialPitch * Math.Cos(dblLeadAngle)
        End Get
    End Property

    ''' <summary>
    ''' Worm lead pz = z1 px.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblWormLead() As Double
        Get
            ' Equals the axial pitch for one start; three starts of 2 mm module give 3 × 6.283 ≈
            ' 18.850 mm. DrawWormGearSet and PartCADworm use this as the helix pitch.
            Return m_intThreads * dblAxialPitch
        End Get
    End Property

    ''' <summary>
    ''' Advance of the wheel's pitch circle per tooth (its circular pitch, π d2 / z2 = px): half the
    ''' worm length over this is the wheel turn, in teeth, over half the worm.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblGearLead() As Double
        Get
            ' Same number as dblAxialPitch, because d2 = z2 mx makes π d2 / z2 = π mx.
            Return dblAxialPitch
        End Get
    End Property

    ''' <summary>
    ''' Helix angle of the wheel teeth in degrees; equal to the worm's lead angle.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblWormHelixAngle() As Double
        Get
            ' Degrees for display only; WheelSpaceSection and DrawWormGearSet work with
            ' dblLeadAngle in radians.
            Return dblLeadAngle * 180 / Math.PI
        End Get
    End Property

    ''' <summary>
    ''' Worm pitch diameter d1: as typed, else 10 axial modules (diameter factor q = 10).
    ''' </summary>
    <Browsable(False)>
    Public Property dblWormPitchDiameter() As Double
        Get
            ' A positive stored value is returned unchanged. Zero selects the q = 10 default
            ' worked out below.
            If m_dblWormPitchDiameter > 0 Then Return m_dblWormPitchDiameter
            Dim m As Double = m_dblModule / 25.4# * Inch
            ' Normal system: d1 = 10 mx = 10 mn / cos γ. With sin γ = z1 mn / d1 this solves to
            ' √((10 mn)² + (z1 mn)²), which is 2 × √101 ≈ 20.100 mm for 2 mm and one start.
            If m_enmSystem = GearSystem.Normal_Module Then
                ' q = 10 on the axial module: d1 = 10 mn / cos γ with sin γ = z1 mn / d1
                Return Math.Sqrt((10 * m) ^ 2 + (m_intThreads * m) ^ 2)
            End If
            ' Axial system: 10 × 2 mm = 20 mm for the defaults.
            Return 10 * m
        End Get
        Set(ByVal value As Double)
            ' A locked component ignores the write. Diameter_Pitch_Worm runs its own d > z1 mn
            ' check before calling this.
            If Not blnLocked Then m_dblWormPitchDiameter = value
        End Set
    End Property

    ''' <summary>
    ''' Wheel pitch diameter d2 = z2 mx.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblPitchDiameter() As Double
        Get
            ' The wheel's transverse module is the worm's axial module, so the defaults give 30 ×
            ' 2 = 60 mm in either system.
            Return m_intTeeth * dblModuleAxial
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblCenterDistance() As Double
        Get
            ' Only the wheel shift x2 moves the centre distance; x1 does not. The defaults give
            ' (20 + 60) / 2 = 40 mm, and x2 = 0.5 gives 41 mm. Center_Distance inverts this
            ' formula to set x2.
            Return (dblWormPitchDiameter + dblPitchDiameter) / 2 + m_dblX2 * dblModuleAxial
        End Get
    End Property

    ''' <summary>
    ''' The module the tooth heights are proportioned on: axial or normal, as the system says.
    ''' </summary>
    Private ReadOnly Property dblHeightModule() As Double
        Get
            ' Heights follow the module of the chosen system. In the normal system an addendum
            ' coefficient of 1.0 therefore gives ha = mn, not mx.
            If m_enmSystem = GearSystem.Normal_Module Then Return dblModuleNormal
            Return dblModuleAxial
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblAddendumWorm() As Double
        Get
            ' x1 raises the worm addendum and lowers its dedendum (next property) by the same
            ' x1·m, so the whole depth does not change. DIN defaults give ha1 = 2 mm and hf1 = (1
            ' + 0.2) × 2 = 2.4 mm.
            Return (m_dblCoefAddendum + m_dblX1) * dblHeightModule
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblDedendumWorm() As Double
        Get
            Return (m_dblCoefAddendum + m_dblCoefClearance - m_dblX1) * dblHeightModule
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblAddendumGear() As Double
        Get
            ' Same rule for the wheel with x2. x2 = 0.5 raises ha2 from 2 to 3 mm and lowers hf2
            ' from 2.4 to 1.4 mm.
            Return (m_dblCoefAddendum + m_dblX2) * dblHeightModule
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblDedendumGear() As Double
        Get
            Return (m_dblCoefAddendum + m_dblCoefClearance - m_dblX2) * dblHeightModule
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblWholeDepth() As Double
        Get
            ' Independent of both shifts: (2 + 0.2) × 2 = 4.4 mm for DIN, and (2 + 0.157) × 2 =
            ' 4.314 mm for AGMA.
            Return (2 * m_dblCoefAddendum + m_dblCoefClearance) * dblHeightModule
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblWormOD() As Double
        Get
            ' 20 + 2 × 2 = 24 mm for the defaults. Bore_Worm, PartCADworm and the wheel blank
            ' hollow all read it.
            Return dblWormPitchDiameter + 2 * dblAddendumWorm
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblWormRootDiameter() As Double
        Get
            ' 20 − 2 × 2.4 = 15.2 mm. Bore_Worm accepts only bores smaller than this.
            Return dblWormPitchDiameter - 2 * dblDedendumWorm
        End Get
    End Property

    ''' <summary>
    ''' Throat diameter of the wheel, d2 + 2 ha2.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblThroatDiameter() As Double
        Get
            ' 60 + 2 × 2 = 64 mm. It sets the tip of the wheel space at the middle plane in
            ' WheelSpaceSection.
            Return dblPitchDiameter + 2 * dblAddendumGear
        End Get
    End Property

    ''' <summary>
    ''' Outside diameter of the wheel (DIN 3975): throat diameter + 2 m for one start, + 1.5 m for
    ''' two or three, + m for more.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblGearOD() As Double
        Get
            Dim k As Double = 1.0#
            ' Single-line If with nested Else If: one start gives k = 2, two or three give 1.5,
            ' more give 1. The defaults come to 64 + 2 × 2 = 68 mm.
            If m_intThreads = 1 Then k = 2.0# Else If m_intThreads <= 3 Then k = 1.5#
            Return dblThroatDiameter + k * dblModuleAxial
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblGearRootDiameter() As Double
        Get
            ' 60 − 2 × 2.4 = 55.2 mm.
            Return dblPitchDiameter - 2 * dblDedendumGear
        End Get
    End Property

    ''' <summary>
    ''' Wheel face width: as typed, else 2 m (0.5 + √(q + 1)), q = d1 / mx.
    ''' </summary>
    <Browsable(False)>
    Public Property dblGearFaceWidth() As Double
        Get
            If m_dblFaceWidth > 0 Then Return m_dblFaceWidth
            ' The default uses the axial module in both places: q = 20 / 2 = 10, so 2 × 2 × (0.5 +
            ' √11) ≈ 15.27 mm.
            Return 2 * dblModuleAxial * (0.5 + Math.Sqrt(dblWormPitchDiameter / dblModuleAxial + 1))
        End Get
        Set(ByVal value As Double)
            If Not blnLocked Then m_dblFaceWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Worm thread length: as typed, else (11 + 0.06 z2) m up to two starts, (12.5 + 0.09 z2) m
    ''' above.
    ''' </summary>
    <Browsable(False)>
    Public Property dblWormLength() As Double
        Get
            If m_dblWormLength > 0 Then Return m_dblWormLength
            ' One or two starts: (11 + 0.06 × 30) × 2 = 25.6 mm for the defaults.
            If m_intThreads <= 2 Then Return (11 + 0.06 * m_intTeeth) * dblModuleAxial
            ' Three or more starts: (12.5 + 0.09 × 30) × 2 = 30.4 mm.
            Return (12.5 + 0.09 * m_intTeeth) * dblModuleAxial
        End Get
        Set(ByVal value As Double)
            If Not blnLocked Then m_dblWormLength = value
        End Set
    End Property

    ''' <summary>
    ''' Axial pressure angle αx (radians); tan αn = tan αx cos γ.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblPressureAngleAxial() As Double
        Get
            Dim a As Double = m_dblPressureAngle * Math.PI / 180
            ' A stored normal angle is converted through tan αx = tan αn / cos γ. A 20° normal
            ' angle with γ ≈ 5.711° gives about 20.09° axial.
            If m_enmSystem = GearSystem.Normal_Module Then Return Math.Atan(Math.Tan(a) / Math.Cos(dblLeadAngle))
            Return a
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblPressureAngleNormal() As Double
        Get
            ' Inverse of the conversion above. In the axial system 20° becomes atan(0.36397 ×
            ' 0.99504) ≈ 19.906°, and in the normal system it returns the stored angle.
            Return Math.Atan(Math.Tan(dblPressureAngleAxial) * Math.Cos(dblLeadAngle))
        End Get
    End Property

    ''' <summary>
    ''' Axial thread thickness of the worm at d1: half the axial pitch shifted by x1, less half the
    ''' backlash.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblToothThicknessWorm() As Double
        Get
            ' The defaults give 6.283 / 2 = 3.142 mm. x1 = 0.1 adds 2 × 0.1 × 2 × tan 20° ≈ 0.146
            ' mm, and a worm backlash of 0.1 mm removes 0.05 mm.
            Return dblAxialPitch / 2 + 2 * m_dblX1 * dblModuleAxial * Math.Tan(dblPressureAngleAxial) - m_dblBacklashWorm / 2
        End Get
    End Property

    ''' <summary>
    ''' Transverse tooth thickness of the wheel at d2: mx (π/2 + 2 x2 tan αx) less half the
    ''' backlash.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblToothThicknessGear() As Double
        Get
            ' With x2 = 0.5: 2 × (1.5708 + 2 × 0.5 × 0.36397) ≈ 3.870 mm before backlash.
            ' WheelSpaceSection turns the rest of the pitch into the space width.
            Return dblModuleAxial * (Math.PI / 2 + 2 * m_dblX2 * Math.Tan(dblPressureAngleAxial)) - m_dblBacklashGear / 2
        End Get
    End Property

    ''' <summary>
    ''' Contact ratio in the wheel's middle plane, where the worm's axial section acts as a rack:
    ''' (√(ra2² − rb2²) − r2 sin α + ha1 / sin α) / (px cos α).
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblContactRatio() As Double
        Get
            Dim a As Double = dblPressureAngleAxial
            ' r2 = 30 mm, rb = 30 cos 20° ≈ 28.191 mm and ra = 32 mm for the defaults.
            Dim r2 As Double = dblPitchDiameter / 2, rb As Double = r2 * Math.Cos(a), ra As Double = dblThroatDiameter / 2
            ' The worm's working addendum is capped at the wheel dedendum (whole depth less ha2).
            ' That is min(2, 2.4) = 2 mm for DIN defaults.
            Dim ha1 As Double = Math.Min(dblAddendumWorm, dblWholeDepth - dblAddendumGear)
            ' Max(0, …) keeps Sqrt defined if the throat lies inside the base circle. Defaults:
            ' (15.142 − 10.261 + 5.848) / (6.283 × 0.93969) ≈ 10.729 / 5.904 ≈ 1.82.
            Return (Math.Sqrt(Math.Max(0, ra ^ 2 - rb ^ 2)) - r2 * Math.Sin(a) + ha1 / Math.Sin(a)) / (dblAxialPitch * Math.Cos(a))
        End Get
    End Property

    ''' <summary>
    ''' Wire diameter for the 3-wire measurement: as typed, else the best wire px / (2 cos αx).
    ''' </summary>
    <Browsable(False)>
    Public Property dblPinDiameter() As Double
        Get
            If m_dblPinDiameter > 0 Then Return m_dblPinDiameter
            ' Best wire: 6.283 / (2 × 0.93969) ≈ 3.343 mm for the defaults.
            Return dblAxialPitch / (2 * Math.Cos(dblPressureAngleAxial))
        End Get
        Set(ByVal value As Double)
            ' No lock check and no range check here. Pin_Diameter rejects negatives, and a stored
            ' zero makes the getter return the best wire again.
            m_dblPinDiameter = value
        End Set
    End Property

    ''' <summary>
    ''' Ball diameter for the wheel measurement: as typed, else the worm's wire diameter.
    ''' </summary>
    <Browsable(False)>
    Public Property dblBallDiameter() As Double
        Get
            If m_dblBallDiameter > 0 Then Return m_dblBallDiameter
            ' Falls back to dblPinDiameter, which may itself be the best-wire value.
            Return dblPinDiameter
        End Get
        Set(ByVal value As Double)
            m_dblBallDiameter = value
        End Set
    End Property

    ''' <summary>
    ''' Measurement over 3 wires: d1 − e cot α + W (1 + csc α), e the axial space width px − s.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblOver3Pins() As Double
        Get
            Dim a As Double = dblPressureAngleAxial
            ' Axial space width at d1. It grows by half the worm backlash, because that half is
            ' taken off the thread.
            Dim e As Double = dblAxialPitch - dblToothThicknessWorm
            ' Defaults: 20 − 3.142 / 0.36397 + 3.343 × (1 + 2.9238) ≈ 20 − 8.631 + 13.118 ≈ 24.49
            ' mm.
            Return dblWormPitchDiameter - e / Math.Tan(a) + dblPinDiameter * (1 + 1 / Math.Sin(a))
        End Get
    End Property

    ''' <summary>
    ''' Wheel measurement over two balls of diameter dblBallDiameter, as for a spur gear of z2 teeth,
    ''' module mx and pressure angle αx: inv αM = s/d + inv α + dp/db − π/z; M = db / cos αM + dp,
    ''' with the cos(90°/z) factor for an odd count.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblOverBallsWheel() As Double
        Get
            ' The wheel is measured as a spur gear in its transverse plane, using the axial
            ' pressure angle and the pitch diameter d2 = z2 mx.
            Dim a As Double = dblPressureAngleAxial
            Dim d As Double = dblPitchDiameter, db As Double = d * Math.Cos(a), dp As Double = dblBallDiameter
            ' Involute of the angle at the ball centre, built from s/d, inv α, dp/db and −π/z in
            ' the order of the summary formula. Tan(a) − a is inv α.
            Dim inv As Double = dblToothThicknessGear / d + (Math.Tan(a) - a) + dp / db - Math.PI / m_intTeeth
            ' Turns the involute value back into an angle; see InvoluteInverse.
            Dim aM As Double = InvoluteInverse(inv)
            Dim M As Double = db / Math.Cos(aM)
            ' With an odd tooth count the balls cannot sit diametrically opposite, so the centre
            ' distance of the balls is shortened by cos(π / 2z). The 30 default teeth skip this.
            If m_intTeeth Mod 2 = 1 Then M *= Math.Cos(Math.PI / (2 * m_intTeeth))
            ' Adds one ball diameter: the radius on each side beyond the ball centres.
            Return M + dp
        End Get
    End Property

    ''' <summary>
    ''' Solves tan a − a = inv for a in radians by Newton iteration. Used only by dblOverBallsWheel.
    ''' </summary>
    Private Shared Function InvoluteInverse(ByVal inv As Double) As Double
        ' Starting guess from inv ≈ a³/3 for small angles. inv is floored at 1e-6 and the guess at
        ' 0.01 rad, so tan² a in the step below is never zero.
        Dim a As Double = Math.Max(0.01, Math.Pow(3 * Math.Max(inv, 0.000001), 1 / 3))
        For i As Integer = 1 To 30
            ' Newton step: the derivative of tan a − a is sec² a − 1 = tan² a.
            a -= (Math.Tan(a) - a - inv) / (Math.Tan(a) ^ 2)
        Next
        ' A fixed 30 steps are run with no convergence test; the angle is returned as it stands
        ' after them.
        Return a
    End Function

    <Browsable(False)>
    Public ReadOnly Property dblFilletRadius() As Double
        Get
            ' Scales with the same module as the tooth heights: 0.2 × 2 = 0.4 mm for DIN, 0.3 × 2
            ' = 0.6 mm for AGMA.
            Return m_dblCoefFillet * dblHeightModule
        End Get
    End Property

    <Browsable(False)>
    Public Property dblAdvancedTweek() As Double
        Get
            Return m_dblAdvancedTweek
        End Get
        Set(ByVal value As Double)
            m_dblAdvancedTweek = value
        End Set
    End Property
#End Region

#Region "Screen properties (text)"
    Private Function Lin(ByVal d As Double) As String
        ' Formats a length with the component's decimal pattern and length unit text, the form
        ' every length on the grid takes.
        Return Format(d, strDecimals & LengthUnits)
    End Function
    Private Function ReadLength(ByVal Value As String, ByRef d As Double) As Boolean
        Dim b As Boolean
        ' Returns the success flag of ExtractLinearValue. Each length setter writes only when it
        ' is True.
        Default1.ExtractLinearValue(Value, d, 5, LengthUnits, b)
        Return b
    End Function
    Private Function ReadNumber(ByVal Value As String, ByRef d As Double) As Boolean
        Dim b As Boolean
        ' Strips "°" first, so angles can be typed back in the form the getters display, for
        ' example "20.0000°".
        Default1.ExtractSimpleValue(Replace(Value, "°", ""), d, 5, b)
        Return b
    End Function
    Private ReadOnly Property blnCustom() As Boolean
        Get
            ' Gates the pressure angle and coefficient setters.
            Return m_enmStandard = Standards.Custom_Coefficients
        End Get
    End Property

    <Category("a Standard"), PropertyOrder(1), Description("Tooth proportions: AGMA 6022, DIN 3975, or custom coefficients.")>
    Public Property Gear_Standard() As Standards
        Get
            Return m_enmStandard
        End Get
        Set(ByVal value As Standards)
            ' A locked component keeps both its standard and its coefficients.
            If blnLocked Then Exit Property
            m_enmStandard = value
            ' Custom_Coefficients matches no Case, so the coefficients already stored stay as they
            ' are. No standard resets the pressure angle.
            Select Case value
                Case Standards.AGMA_6022
                    m_dblCoefAddendum = 1.0# : m_dblCoefClearance = 0.157# : m_dblCoefFillet = 0.3#
                Case Standards.DIN_3975
                    m_dblCoefAddendum = 1.0# : m_dblCoefClearance = 0.2# : m_dblCoefFillet = 0.2#
            End Select
        End Set
    End Property

    <Category("a Standard"), PropertyOrder(2), Description("Whether the module and pressure angle are the worm's axial or normal values.")>
    Public Property Gear_System() As GearSystem
        Get
            Return m_enmSystem
        End Get
        Set(ByVal value As GearSystem)
            ' Writing the current system again does nothing. That matters, because the conversion
            ' below would otherwise run with unchanged values.
            If blnLocked Or value = m_enmSystem Then Exit Property
            ' keep the same worm: convert the typed module and pressure angle
            Dim mx As Double = dblModuleAxial, ax As Double = dblPressureAngleAxial
            Dim mn As Double = dblModuleNormal, an As Double = dblPressureAngleNormal
            m_enmSystem = value
            ' Example: axial 2 mm and 20° becomes normal 2 × 0.99504 ≈ 1.990 mm and atan(0.36397 ×
            ' 0.99504) ≈ 19.906°. With the default diameter d1 stays 20 mm, so the worm is
            ' unchanged.
            If value = GearSystem.Normal_Module Then
                m_dblModule = mn / Inch * 25.4# : m_dblPressureAngle = an * 180 / Math.PI
            Else
                ' Reverse case: the normal values become mx = mn / cos γ and αx = atan(tan αn /
                ' cos γ), stored in mm and degrees.
                m_dblModule = mx / Inch * 25.4# : m_dblPressureAngle = ax * 180 / Math.PI
            End If
        End Set
    End Property

    <Category("a Standard"), PropertyOrder(3), Description("Worm flank form of DIN 3972.")>
    Public Property DIN_3972_Profile() As DIN3972Profiles
        Get
            Return m_enmProfile
        End Get
        Set(ByVal value As DIN3972Profiles)
            m_enmProfile = value
        End Set
    End Property

    <Category("a Standard"), PropertyOrder(4), Description("Single (cylindrical wheel rim) or double enveloping.")>
    Public Property Enveloping_System() As Enveloping
        Get
            Return m_enmEnveloping
        End Get
        Set(ByVal value As Enveloping)
            m_enmEnveloping = value
        End Set
    End Property

    <Category("b Pitch"), PropertyOrder(10), Description("Axial (transverse for the wheel) diametral pitch, teeth per inch.")>
    Public Property Diametral_Pitch() As String
        Get
            ' Teeth per inch: Inch / mx. A 2 mm module gives 25.4 / 2 = 12.7.
            Return Format(Inch / dblModuleAxial, "0.0000")
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' Goes through Modular, so the lock and the system conversion there apply. Typing 10
            ' sends "2.54" mm.
            If ReadNumber(Value, d) AndAlso d > 0 Then Modular = (25.4# / d).ToString
        End Set
    End Property

    <Category("b Pitch"), PropertyOrder(11), Description("Normal diametral pitch, teeth per inch.")>
    Public Property Diametral_Pitch_Normal() As String
        Get
            ' Inch / mn. In the axial system with defaults this is 25.4 / 1.990 ≈ 12.76.
            Return Format(Inch / dblModuleNormal, "0.0000")
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' Goes through Module_Normal as 25.4 / d mm.
            If ReadNumber(Value, d) AndAlso d > 0 Then Module_Normal = (25.4# / d).ToString
        End Set
    End Property

    <Category("b Pitch"), PropertyOrder(12), Description("Axial module of the worm (transverse module of the wheel), mm.")>
    Public Property Modular() As String
        Get
            ' Shown in mm whatever the component's units are.
            Return Format(dblModuleAxial / Inch * 25.4#, "0.0000")
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            If Not ReadNumber(Value, d) OrElse d <= 0 OrElse blnLocked Then Exit Property
            ' Normal system: the typed axial module is stored as its normal value, d cos γ, using
            ' the lead angle of the values before this write.
            If m_enmSystem = GearSystem.Axial_Module Then m_dblModule = d Else m_dblModule = d * Math.Cos(dblLeadAngle)
        End Set
    End Property

    <Category("b Pitch"), PropertyOrder(13), Description("Normal module, mm.")>
    Public Property Module_Normal() As String
        Get
            ' Shown in mm; in the normal system this is the stored module itself.
            Return Format(dblModuleNormal / Inch * 25.4#, "0.0000")
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            If Not ReadNumber(Value, d) OrElse d <= 0 OrElse blnLocked Then Exit Property
            ' Axial system: the typed normal module is stored as the axial module, d / cos γ, with
            ' the current lead angle.
            If m_enmSystem = GearSystem.Normal_Module Then m_dblModule = d Else m_dblModule = d / Math.Cos(dblLeadAngle)
        End Set
    End Property

    <Category("b Pitch"), PropertyOrder(14), Description("Axial pressure angle (transverse for the wheel).")>
    Public Property Pressure_Angle() As String
        Get
            ' Always the axial angle, even when the normal angle is the stored one.
            Return Format(dblPressureAngleAxial * 180 / Math.PI, "0.0000°")
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' Accepted only under Custom_Coefficients and only strictly between 0 and 45 degrees.
            ' Otherwise the angle stays at the stored value.
            If Not blnCustom OrElse Not ReadNumber(Value, d) OrElse d <= 0 OrElse d >= 45 Then Exit Property
            If m_enmSystem = GearSystem.Axial_Module Then
                m_dblPressureAngle = d
            Else
                ' Normal system: the typed axial angle is stored as the normal angle, atan(tan d ·
                ' cos γ).
                m_dblPressureAngle = Math.Atan(Math.Tan(d * Math.PI / 180) * Math.Cos(dblLeadAngle)) * 180 / Math.PI
            End If
        End Set
    End Property

    <Category("b Pitch"), PropertyOrder(15), Description("Normal pressure angle.")>
    Public Property Pressure_Angle_Normal() As String
        Get
            Return Format(dblPressureAngleNormal * 180 / Math.PI, "0.0000°")
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' Same gate as Pressure_Angle: custom coefficients, 0 < d < 45.
            If Not blnCustom OrElse Not ReadNumber(Value, d) OrElse d <= 0 OrElse d >= 45 Then Exit Property
            If m_enmSystem = GearSystem.Normal_Module Then
                m_dblPressureAngle = d
            Else
                ' Axial system: the typed normal angle is stored as the axial angle, atan(tan d /
                ' cos γ).
                m_dblPressureAngle = Math.Atan(Math.Tan(d * Math.PI / 180) / Math.Cos(dblLeadAngle)) * 180 / Math.PI
            End If
        End Set
    End Property

    <Category("b Pitch"), PropertyOrder(16), Description("Lead of the worm, threads times the axial pitch.")>
    Public ReadOnly Property Lead_Worm() As String
        Get
            Return Lin(dblWormLead)
        End Get
    End Property

    <Category("b Pitch"), PropertyOrder(17), Description("Circular pitch of the wheel (equal to the worm's axial pitch).")>
    Public ReadOnly Property Lead_Gear() As String
        Get
            Return Lin(dblGearLead)
        End Get
    End Property

    <Category("b Pitch"), PropertyOrder(18), Description("Lead angle of the worm at its pitch diameter (helix angle of the wheel).")>
    Public ReadOnly Property Lead_Worm_Angle() As String
        Get
            Return Format(dblWormHelixAngle, "0.0000°")
        End Get
    End Property

    <Category("c Coefficients"), PropertyOrder(20), Description("Addendum coefficient (custom coefficients only).")>
    Public Property Coefficient_Addendum() As String
        Get
            Return Format(m_dblCoefAddendum, "0.0000")
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' Custom only. The addendum coefficient must be above zero, since heights and the
            ' wheel blank scale with it.
            If blnCustom AndAlso ReadNumber(Value, d) AndAlso d > 0 Then m_dblCoefAddendum = d
        End Set
    End Property

    <Category("c Coefficients"), PropertyOrder(21), Description("Clearance coefficient (custom coefficients only).")>
    Public Property Coefficient_Clearance() As String
        Get
            Return Format(m_dblCoefClearance, "0.0000")
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' Custom only. Zero clearance is allowed.
            If blnCustom AndAlso ReadNumber(Value, d) AndAlso d >= 0 Then m_dblCoefClearance = d
        End Set
    End Property

    <Category("c Coefficients"), PropertyOrder(22), Description("Fillet coefficient (custom coefficients only).")>
    Public Property Coefficient_Fillet() As String
        Get
            Return Format(m_dblCoefFillet, "0.0000")
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' Custom only. Zero gives a zero fillet radius.
            If blnCustom AndAlso ReadNumber(Value, d) AndAlso d >= 0 Then m_dblCoefFillet = d
        End Set
    End Property

    <Category("c Coefficients"), PropertyOrder(23), Description("Profile shift coefficient of the wheel; it moves the centre distance.")>
    Public Property Addendum_Modification_Coefficient_Wheel() As String
        Get
            Return Format(m_dblX2, "0.0000")
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' Any number is accepted, negative ones included. Center_Distance also writes this
            ' field.
            If ReadNumber(Value, d) AndAlso Not blnLocked Then m_dblX2 = d
        End Set
    End Property

    <Category("c Coefficients"), PropertyOrder(24), Description("Profile shift coefficient of the worm.")>
    Public Property Addendum_Modification_Coefficient_Worm() As String
        Get
            Return Format(m_dblX1, "0.0000")
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            If ReadNumber(Value, d) AndAlso Not blnLocked Then m_dblX1 = d
        End Set
    End Property

    <Category("c Coefficients"), PropertyOrder(25), Description("Profile shift of the wheel as a length.")>
    Public ReadOnly Property Addendum_Modification_Wheel() As String
        Get
            ' Scaled by the axial module in either system, the same scale dblCenterDistance
            ' applies to x2.
            Return Lin(m_dblX2 * dblModuleAxial)
        End Get
    End Property

    <Category("c Coefficients"), PropertyOrder(26), Description("Profile shift of the worm as a length.")>
    Public ReadOnly Property Addendum_Modification_Worm() As String
        Get
            Return Lin(m_dblX1 * dblModuleAxial)
        End Get
    End Property

    <Category("d Set Data"), PropertyOrder(30), Description("Number of teeth of the wheel.")>
    Public Property intNumberOfTeeth() As Short
        Get
            Return m_intTeeth
        End Get
        Set(ByVal value As Short)
            ' Only 10 to 500 teeth are accepted; other values are dropped silently.
            If value >= 10 And value <= 500 And Not blnLocked Then m_intTeeth = value
        End Set
    End Property

    <Category("d Set Data"), PropertyOrder(31), Description("Number of threads (starts) of the worm.")>
    Public Property intThreads() As Short
        Get
            Return m_intThreads
        End Get
        Set(ByVal value As Short)
            ' Only 1 to 12 starts are accepted.
            If value >= 1 And value <= 12 And Not blnLocked Then m_intThreads = value
        End Set
    End Property

    <Category("d Set Data"), PropertyOrder(32), Description("Hand of the worm thread and wheel teeth.")>
    Public Property Direction_Gear() As Direction
        Get
            Return m_enmDirection
        End Get
        Set(ByVal value As Direction)
            m_enmDirection = value
        End Set
    End Property

    <Category("d Set Data"), PropertyOrder(33), Description("Pitch diameter of the wheel, teeth times the axial module.")>
    Public ReadOnly Property Diameter_Pitch_Gear() As String
        Get
            Return Lin(dblPitchDiameter)
        End Get
    End Property

    <Category("d Set Data"), PropertyOrder(34), Description("Pitch diameter of the worm; it sets the lead angle.")>
    Public Property Diameter_Pitch_Worm() As String
        Get
            Return Lin(dblWormPitchDiameter)
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' The diameter must exceed z1 mn. In the normal system that keeps z1 mn / d1 below 1
            ' for the Asin in dblLeadAngle.
            If ReadLength(Value, d) AndAlso d > m_intThreads * dblModuleNormal Then dblWormPitchDiameter = d
        End Set
    End Property

    <Category("d Set Data"), PropertyOrder(35), Description("Outside diameter of the wheel.")>
    Public ReadOnly Property Gear_Outside_Diameter() As String
        Get
            Return Lin(dblGearOD)
        End Get
    End Property

    <Category("d Set Data"), PropertyOrder(36), Description("Throat diameter of the wheel.")>
    Public ReadOnly Property Gear_Throat_Diameter() As String
        Get
            Return Lin(dblThroatDiameter)
        End Get
    End Property

    <Category("d Set Data"), PropertyOrder(37), Description("Outside diameter of the worm.")>
    Public ReadOnly Property Worm_Outside_Diameter() As String
        Get
            Return Lin(dblWormOD)
        End Get
    End Property

    <Category("d Set Data"), PropertyOrder(38), Description("Centre distance. Typing it sets the wheel's profile shift.")>
    Public Property Center_Distance() As String
        Get
            Return Lin(dblCenterDistance)
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' Solves dblCenterDistance for x2. With d1 = 20 and d2 = 60 mm, typing 41 gives x2 =
            ' (41 − 40) / 2 = 0.5.
            If ReadLength(Value, d) AndAlso d > 0 AndAlso Not blnLocked Then m_dblX2 = (d - (dblWormPitchDiameter + dblPitchDiameter) / 2) / dblModuleAxial
        End Set
    End Property

    <Category("d Set Data"), PropertyOrder(39), Description("Face width of the wheel.")>
    Public Property Face_Width() As String
        Get
            Return Lin(dblGearFaceWidth)
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' Zero is accepted and stored, which brings back the standard face width formula.
            If ReadLength(Value, d) AndAlso d >= 0 Then dblGearFaceWidth = d
        End Set
    End Property

    <Category("d Set Data"), PropertyOrder(40), Description("Length of the worm thread.")>
    Public Property Length_Worm() As String
        Get
            Return Lin(dblWormLength)
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' Zero brings back the standard worm length formula.
            If ReadLength(Value, d) AndAlso d >= 0 Then dblWormLength = d
        End Set
    End Property

    <Category("d Set Data"), PropertyOrder(41), Description("Crowning drop of the wheel teeth.")>
    Public Property Crowning_Drop() As String
        Get
            Return Lin(m_dblCrowningDrop)
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            If ReadLength(Value, d) AndAlso d >= 0 Then m_dblCrowningDrop = d
        End Set
    End Property

    <Category("d Set Data"), PropertyOrder(42), Description("Contact ratio in the middle plane of the wheel.")>
    Public ReadOnly Property Contact_Ratio() As String
        Get
            Return Format(dblContactRatio, "0.000")
        End Get
    End Property

    <Category("d Set Data"), PropertyOrder(43), Description("Backlash taken from the wheel's tooth thickness (half of it).")>
    Public Property Backlash_Gear() As String
        Get
            Return Lin(m_dblBacklashGear)
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' The whole value is stored. dblToothThicknessGear takes half of it off the wheel's
            ' tooth thickness.
            If ReadLength(Value, d) AndAlso d >= 0 Then m_dblBacklashGear = d
        End Set
    End Property

    <Category("d Set Data"), PropertyOrder(44), Description("Backlash taken from the worm's thread thickness (half of it).")>
    Public Property Backlash_Worm() As String
        Get
            Return Lin(m_dblBacklashWorm)
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' dblToothThicknessWorm takes half of this off the thread, which also widens the space
            ' e used by dblOver3Pins and PartCADworm.
            If ReadLength(Value, d) AndAlso d >= 0 Then m_dblBacklashWorm = d
        End Set
    End Property

    <Category("d Set Data"), PropertyOrder(45), Description("Addendum of the wheel.")>
    Public ReadOnly Property Addendum_Gear() As String
        Get
            Return Lin(dblAddendumGear)
        End Get
    End Property

    <Category("d Set Data"), PropertyOrder(46), Description("Addendum of the worm.")>
    Public ReadOnly Property Addendum_Worm() As String
        Get
            Return Lin(dblAddendumWorm)
        End Get
    End Property

    <Category("d Set Data"), PropertyOrder(47), Description("Dedendum of the wheel.")>
    Public ReadOnly Property Dedendum_Gear() As String
        Get
            Return Lin(dblDedendumGear)
        End Get
    End Property

    <Category("d Set Data"), PropertyOrder(48), Description("Dedendum of the worm.")>
    Public ReadOnly Property Dedendum_Worm() As String
        Get
            Return Lin(dblDedendumWorm)
        End Get
    End Property

    <Category("d Set Data"), PropertyOrder(49), Description("Whole depth of the teeth.")>
    Public ReadOnly Property Whole_Depth() As String
        Get
            Return Lin(dblWholeDepth)
        End Get
    End Property

    <Category("d Set Data"), PropertyOrder(50), Description("Transverse tooth thickness of the wheel at its pitch diameter.")>
    Public ReadOnly Property Tooth_Thickness_Gear() As String
        Get
            Return Lin(dblToothThicknessGear)
        End Get
    End Property

    <Category("d Set Data"), PropertyOrder(51), Description("Axial thread thickness of the worm at its pitch diameter.")>
    Public ReadOnly Property Tooth_Thickness_Worm() As String
        Get
            Return Lin(dblToothThicknessWorm)
        End Get
    End Property

    <Category("d Set Data"), PropertyOrder(52), Description("Root fillet radius.")>
    Public ReadOnly Property Fillet_Radius() As String
        Get
            Return Lin(dblFilletRadius)
        End Get
    End Property

    <Category("e Inspection"), PropertyOrder(60), Description("Diameter of the measuring wires of the worm.")>
    Public Property Pin_Diameter() As String
        Get
            Return Lin(dblPinDiameter)
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' Zero returns the grid to the best-wire size.
            If ReadLength(Value, d) AndAlso d >= 0 Then dblPinDiameter = d
        End Set
    End Property

    <Category("e Inspection"), PropertyOrder(60), Description("Diameter of the measuring balls of the wheel.")>
    Public Property Ball_Diameter() As String
        Get
            Return Lin(dblBallDiameter)
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' Zero makes the balls follow the wire diameter.
            If ReadLength(Value, d) AndAlso d >= 0 Then dblBallDiameter = d
        End Set
    End Property

    <Category("e Inspection"), PropertyOrder(61), Description("Measurement of the worm over 3 wires.")>
    Public ReadOnly Property Worm_Measurement_Over_3_Pins() As String
        Get
            Return Lin(dblOver3Pins)
        End Get
    End Property

    <Category("e Inspection"), PropertyOrder(62), Description("Measurement of the wheel over 2 balls.")>
    Public ReadOnly Property Measurement_Over_Balls_Wheel() As String
        Get
            Return Lin(dblOverBallsWheel)
        End Get
    End Property

    <Category("g Part Modeling"), PropertyOrder(80), Description("Which wheel teeth are patterned in CAD.")>
    Public Property Teeth_To_Pattern() As TeethToPattern
        Get
            Return m_enmTeethToPattern
        End Get
        Set(ByVal value As TeethToPattern)
            m_enmTeethToPattern = value
        End Set
    End Property

    <Category("g Part Modeling"), PropertyOrder(81), Description("How the wheel teeth are cut in CAD.")>
    Public Property Wheel_Cut_Method() As CutMethod
        Get
            Return m_enmCutMethod
        End Get
        Set(ByVal value As CutMethod)
            m_enmCutMethod = value
        End Set
    End Property

    <Category("g Part Modeling"), PropertyOrder(82), Description("Scale of the worm tooth used for the cavity cut.")>
    Public Property Cavity_cut_tooth_adjustment() As String
        Get
            Return Format(m_dblAdvancedTweek, "0.000")
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            If ReadNumber(Value, d) AndAlso d > 0 Then m_dblAdvancedTweek = d
        End Set
    End Property

    <Category("g Part Modeling"), PropertyOrder(83), Description("Number of wheel tooth sections for the loft (5 to 21).")>
    Public Property intNumOfSketches() As Short
        Get
            ' Any stored value outside 5 to 21 (zero after loading, for instance) is reset to 9 on
            ' read. PartCADGear therefore always gets at least five sections, so n − 1 is never
            ' zero.
            If m_intNumOfSketches < 5 Or m_intNumOfSketches > 21 Then m_intNumOfSketches = 9
            Return m_intNumOfSketches
        End Get
        Set(ByVal value As Short)
            If value >= 5 And value <= 21 Then m_intNumOfSketches = value
        End Set
    End Property

    <Category("g Part Modeling"), PropertyOrder(84), Description("Which parts Create in CAD builds.")>
    Public Property Create_Worm_and_or_Wheel() As CreateWormWheel
        Get
            Return m_enmCreate
        End Get
        Set(ByVal value As CreateWormWheel)
            m_enmCreate = value
        End Set
    End Property

    <Category("z Hub Data"), Description("Sets the angular position of the wheel keyway relative to the Tooth Center or the Space Center.")>
    Public Property Keyway_Position() As KeywayPos
        Get
            Return m_KeywayPosition
        End Get
        Set(ByVal value As KeywayPos)
            m_KeywayPosition = value
        End Set
    End Property

    <Category("z Hub Data"), Description("Bore of the worm.")>
    Public Property Bore_Worm() As String
        Get
            Return Lin(m_dblBoreWorm)
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' The bore must be smaller than the worm root diameter, 15.2 mm for the defaults.
            If ReadLength(Value, d) AndAlso d >= 0 AndAlso d < dblWormRootDiameter Then m_dblBoreWorm = d
        End Set
    End Property

    <Category("z Hub Data"), Description("Chamfer of the worm bore.")>
    Public Property Bore_Worm_Chamfer() As String
        Get
            Return Lin(m_dblBoreWormChamfer)
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            If ReadLength(Value, d) AndAlso d >= 0 Then m_dblBoreWormChamfer = d
        End Set
    End Property

    <Category("z Hub Data"), Description("Keyway of the worm bore.")>
    Public Property Keyway_Worm() As HubBore.BoreKeyway
        Get
            ' A stored 0 is read back as None.
            If m_KeywayWorm = 0 Then m_KeywayWorm = HubBore.BoreKeyway.None
            Return m_KeywayWorm
        End Get
        Set(ByVal value As HubBore.BoreKeyway)
            m_KeywayWorm = value
        End Set
    End Property

    <Category("z Hub Data"), Description("Keyseat depth of the worm: the standard size, or as typed for a non-standard keyway.")>
    Public Property Keyseat_Depth_Worm() As String
        Get
            If Keyway_Worm = HubBore.BoreKeyway.Non_Standard Then Return Lin(m_dblKeyDepthWorm)
            ' For standard keyways the size comes from the keyway type and the worm bore, in the
            ' component's units. The typed field is kept but not shown.
            Return Lin(dblKeyHeight(Keyway_Worm, m_dblBoreWorm, Inch))
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' Accepted only for a non-standard keyway; for the others the typed value is ignored.
            If Keyway_Worm = HubBore.BoreKeyway.Non_Standard AndAlso ReadLength(Value, d) AndAlso d >= 0 Then m_dblKeyDepthWorm = d
        End Set
    End Property

    <Category("z Hub Data"), Description("Keyseat width of the worm: the standard size, or as typed for a non-standard keyway.")>
    Public Property Keyseat_Width_Worm() As String
        Get
            If Keyway_Worm = HubBore.BoreKeyway.Non_Standard Then Return Lin(m_dblKeyWidthWorm)
            Return Lin(dblKeyWidth(Keyway_Worm, m_dblBoreWorm, Inch))
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            If Keyway_Worm = HubBore.BoreKeyway.Non_Standard AndAlso ReadLength(Value, d) AndAlso d >= 0 Then m_dblKeyWidthWorm = d
        End Set
    End Property

    <Category("b Part Modeling"), Description("Sets the units for the component, select inches or mm.")>
    Public Overrides Property Units() As ciUnits
        Get
            Return m_intUnits
        End Get
        Set(ByVal value As ciUnits)
            ' SwitchUnits must run before m_intUnits changes. It compares the new value with Units
            ' and picks its factor from the old units.
            SwitchUnits(value)
            m_intUnits = value
        End Set
    End Property

    ''' <summary>
    ''' Converts the stored lengths when the units change. The module is kept in mm and is not
    ''' touched.
    ''' </summary>
    Public Sub SwitchUnits(ByVal Value As ciUnits)
        ' Nothing is converted when the units do not change, so writing the same units twice never
        ' scales the lengths twice.
        If Value = Units Then Exit Sub
        ' From inches to mm the factor is 25.4, otherwise 1/25.4.
        Dim f As Double = If(Units = ciUnits.Inches, 25.4#, 1 / 25.4#)
        ' Only stored lengths are scaled. The module (mm), angles, coefficients and counts stay as
        ' they are, and the derived lengths follow through Inch.
        m_dblWormPitchDiameter *= f : m_dblBacklashWorm *= f : m_dblBacklashGear *= f
        ' Zero fields stay zero, so values set to zero keep falling back to their standard
        ' formulas.
        m_dblFaceWidth *= f : m_dblWormLength *= f : m_dblCrowningDrop *= f : m_dblPinDiameter *= f : m_dblBallDiameter *= f
        m_dblBoreWorm *= f : m_dblBoreWormChamfer *= f : m_dblKeyDepthWorm *= f : m_dblKeyWidthWorm *= f
        ' The inherited wheel bore and bore chamfer are scaled as well, since the hub data of
        ' HubBore belongs to the wheel.
        dblBore(Me) *= f
        dblBoreChamfer *= f
        ' Hub diameter, projection and fillet of both sides, 1 and 2.
        For i As Short = 1 To 2
            dblHubDiameterSide(i) *= f
            dblHubProjectionSide(i) *= f
            dblHubFilletSide(i) *= f
        Next
    End Sub

    ''' <summary>
    ''' Half the wheel face width: the wheel blank is centred on its middle plane.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblMidPlane() As Double
        Get
            ' PartCADGear hands this to colHubRevolveEntities so that each hub starts at its face.
            Return dblGearFaceWidth / 2
        End Get
    End Property
#End Region

#Region "Geometry"
    ''' <summary>
    ''' Transverse tooth space of the wheel at axial offset z from its middle plane, as x, y, z triples
    ''' (space centred on +y), from the tip of one flank to the root and up the other: the worm's
    ''' thread, widening toward the tip. The section turns by z tan γ / r2 along the helix (sign by hand).
    ''' </summary>
    Public Function WheelSpaceSection(ByVal z As Double) As Double()
        ' Everything in the section, the involute included, is taken in the transverse plane with
        ' the axial pressure angle and d2 = z2 mx.
        Dim a As Double = dblPressureAngleAxial
        Dim r As Double = dblPitchDiameter / 2, rb As Double = r * Math.Cos(a)
        Dim ra As Double = dblThroatDiameter / 2, rf As Double = dblGearRootDiameter / 2
        ' Tip and root run on circles about the worm axis: the tip on the throat's, up to the outside
        ' diameter toward the faces; the root on the worm's outside circle (with clearance).
        Dim rt As Double = dblCenterDistance - ra, rc As Double = dblCenterDistance - rf
        ' The tip falls away from the throat along the circle about the worm axis. At z = 4 mm the
        ' defaults give 40 − √(64 − 16) ≈ 33.07 mm; beyond |z| = 8 mm it is the outside radius, 34
        ' mm.
        If Math.Abs(z) < rt Then ra = dblCenterDistance - Math.Sqrt(rt ^ 2 - z ^ 2) Else ra = dblGearOD / 2
        ' The tip never rises above the outside diameter.
        ra = Math.Min(ra, dblGearOD / 2)
        ' The root follows the worm's clearance circle too, but never above the tip. Beyond |z| =
        ' rc it keeps the wheel root radius.
        If Math.Abs(z) < rc Then rf = Math.Min(dblCenterDistance - Math.Sqrt(rc ^ 2 - z ^ 2), ra)
        ' Half the space angle at the pitch circle, in radians. With s2 = 3.142 mm: (6.283 −
        ' 3.142) / 2 / 30 ≈ 0.0524.
        Dim sHalf As Double = (dblAxialPitch - dblToothThicknessGear) / 2 / r
        Dim inv As Double = Math.Tan(a) - a
        ' Rotation of the section along the helix: at z = 4 mm, 4 × 0.1 / 30 ≈ 0.0133 rad.
        Dim turn As Double = z * Math.Tan(dblLeadAngle) / r
        If m_enmDirection = Direction.Left_Hand Then turn = -turn
        ' The involute exists only from the base circle out. Flanks start at the larger of the
        ' base and root radii (28.19 mm for the defaults).
        Dim r0 As Double = Math.Max(rb, rf)
        Dim pts As New List(Of Double)
        Const n As Integer = 8
        ' Side −1 runs from the tip down (idx = n to 0) and side +1 from the bottom up. The points
        ' therefore form one open chain, tip to root to tip.
        For side As Integer = -1 To 1 Step 2
            For j As Integer = 0 To n
                Dim idx As Integer = If(side < 0, n - j, j)
                Dim rr As Double = r0 + (ra - r0) * idx / n
                Dim ar As Double = Math.Acos(Math.Min(1, rb / rr))
                ' At rr = r2 the involute term cancels inv α, so each flank crosses the pitch
                ' circle at ±sHalf. The angle is measured from +y, which is why x takes Sin and y
                ' takes Cos.
                Dim th As Double = side * (sHalf - inv + (Math.Tan(ar) - ar)) + turn
                pts.Add(rr * Math.Sin(th)) : pts.Add(rr * Math.Cos(th)) : pts.Add(z)
            Next
            ' The root points are added between the two flanks, only after the first side.
            If side < 0 Then
                ' radially down from the base circle where it lies above the root
                For Each t As Double In If(rb > rf, New Double() {inv - sHalf, 0, sHalf - inv}, New Double() {0})
                    pts.Add(rf * Math.Sin(t + turn)) : pts.Add(rf * Math.Cos(t + turn)) : pts.Add(z)
                Next
            End If
        Next
        Return pts.ToArray
    End Function
#End Region

#Region "Drawing"
    ''' <summary>
    ''' Draws the wheel about Z (root, throat and outside circles over the face width, joined by
    ''' edges, and one line per tooth across the face along its helix) and the worm below it along X
    ''' at the centre distance (root and outside cylinders over the worm length, and its thread as a
    ''' helix through the pitch diameter).
    ''' </summary>
    Public Sub DrawWormGearSet(ByVal W As WormGearSet, ByVal myAP As AssyPosition, ByVal G As Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        ' Lengths in the component's units are divided by W.Inch, so the drawing scale works on
        ' inches. All geometry is read from W, not from Me.
        Dim sc As Single = CSng(Scale / W.Inch)
        ' Y is negated before use as the screen position of the wheel centre.
        Dim X As Double = myAP.dblX, Y As Double = -myAP.dblY, Z As Double = myAP.dblZ
        Dim h As Double = W.dblGearFaceWidth / 2
        ' Semi-transparent hairline pen (alpha 120 in the part colour). It is created here and
        ' disposed at the end, while myPen belongs to the caller.
        Dim PenEdge As New Pen(Color.FromArgb(120, W.Part_Color), 1 / G.DpiX)
        ' wheel
        For Each zz As Double In New Double() {Z - h, Z + h}
            ' Outside and root circles at both faces, Z ± half the face width.
            DrawRoutines.DrawCircle3d(G, myPen, W.dblGearOD, X, Y, zz, 0, sngEW, sngNS, 60, sc, 0.25, False, 0)
            DrawRoutines.DrawCircle3d(G, PenEdge, W.dblGearRootDiameter, X, Y, zz, 0, sngEW, sngNS, 60, sc, 0.25, False, 0)
        Next
        ' The throat circle is drawn only at the middle plane.
        DrawRoutines.DrawCircle3d(G, PenEdge, W.dblThroatDiameter, X, Y, Z, 0, sngEW, sngNS, 60, sc, 0.25, False, 0)
        DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z"c, W.dblGearOD, X, Y, Z - h, W.dblGearOD, X, Y, Z + h, 0, sngEW, sngNS, sc)
        ' Total twist from the middle plane to a face, h tan γ / r2. Each tooth line runs from
        ' angle a − turn at −h to a + turn at +h.
        Dim turn As Double = h * Math.Tan(W.dblLeadAngle) / (W.dblPitchDiameter / 2)
        If W.Direction_Gear = Direction.Left_Hand Then turn = -turn
        Dim rt As Double = W.dblThroatDiameter / 2
        For i As Integer = 0 To W.intNumberOfTeeth - 1
            ' Rotation shifts every tooth line by the same angle, so the wheel turns without the
            ' geometry being rebuilt.
            Dim a As Double = i * 2 * Math.PI / W.intNumberOfTeeth + Rotation
            DrawRoutines.DrawLine3dRev1(G, PenEdge, rt * Math.Cos(a - turn), rt * Math.Sin(a - turn), -h, rt * Math.Cos(a + turn), rt * Math.Sin(a + turn), h, X, Y, Z, sngEW, sngNS, 0, sc, 1)
        Next
        ' worm: axis along X, the centre distance below the wheel centre
        Dim Yw As Double = Y + W.dblCenterDistance
        Dim L As Double = W.dblWormLength / 2
        ' Passed ByRef to each DrawCircle3dRev2 call, starting as Nothing.
        Dim pts() As PointF = Nothing
        For Each xx As Double In New Double() {-L, L}
            DrawRoutines.DrawCircle3dRev2(G, myPen, W.dblWormOD, xx, W.dblCenterDistance, 0, 0, 90, X, Y, Z, 0, sngEW, sngNS, 60, sc, 0.25, pts)
            DrawRoutines.DrawCircle3dRev2(G, PenEdge, W.dblWormRootDiameter, xx, W.dblCenterDistance, 0, 0, 90, X, Y, Z, 0, sngEW, sngNS, 60, sc, 0.25, pts)
        Next
        DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "X"c, W.dblWormOD, X - L, Yw, Z, W.dblWormOD, X + L, Yw, Z, 0, sngEW, sngNS, sc)
        ' thread helix through the pitch diameter, 24 points a turn
        Dim rp As Double = W.dblWormPitchDiameter / 2
        ' About 24 segments per lead, and never fewer than 24. Defaults: 25.6 / 6.283 × 24 ≈ 98
        ' segments.
        Dim nPts As Integer = CInt(Math.Max(24, 24 * 2 * L / W.dblWormLead))
        ' The hand reverses the helix direction, matching the negated turn used for the wheel.
        Dim s As Double = If(W.Direction_Gear = Direction.Left_Hand, -1.0#, 1.0#)
        For k As Integer = 0 To W.intThreads - 1
            For j As Integer = 0 To nPts - 1
                Dim x1 As Double = -L + 2 * L * j / nPts, x2 As Double = -L + 2 * L * (j + 1) / nPts
                ' Each start is offset by 2π k / z1 around the axis, so several threads are spread
                ' evenly.
                Dim a1 As Double = s * x1 / W.dblWormLead * 2 * Math.PI + k * 2 * Math.PI / W.intThreads
                Dim a2 As Double = s * x2 / W.dblWormLead * 2 * Math.PI + k * 2 * Math.PI / W.intThreads
                DrawRoutines.DrawLine3dRev1(G, PenEdge, x1, W.dblCenterDistance + rp * Math.Cos(a1), rp * Math.Sin(a1), x2, W.dblCenterDistance + rp * Math.Cos(a2), rp * Math.Sin(a2), X, Y, Z, sngEW, sngNS, 0, sc, 1)
            Next
        Next
        PenEdge.Dispose()
    End Sub
#End Region

#Region "CAD"
    ''' <summary>
    ''' Adds one 2D line from (xs, ys) to (xe, ye) to a sketch's entity collection.
    ''' </summary>
    Private Shared Sub AddLine(ByVal col As Collection, ByVal xs As Double, ByVal ys As Double, ByVal xe As Double, ByVal ye As Double)
        Dim l As New LineCI
        l.Xs = xs : l.Ys = ys : l.Xe = xe : l.Ye = ye
        col.Add(l)
    End Sub

    ''' <summary>
    ''' Unit construction line along +X from the origin, fixed in place. Every revolve and bore cut
    ''' here uses it as its axis.
    ''' </summary>
    Private Function NewAxis() As LineCI
        Dim a As New LineCI
        a.Xs = 0 : a.Ys = 0 : a.Xe = 1 : a.Ye = 0
        a.Construction = True
        ' Fixing it keeps the CAD solver from moving the revolve axis.
        a.Restraint(0) = EntitiesCI.Restraints.Fixed
        Return a
    End Function

    ''' <summary>
    ''' Half-section of the wheel blank for the revolve about X (the wheel axis): the rim is the
    ''' outside diameter at the faces, hollowed at the throat by the worm's outside circle (an arc
    ''' of lines about the worm axis at the centre distance).
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property colRevolveEntitiesGear() As Collection
        Get
            Dim col As New Collection
            Dim h As Double = dblGearFaceWidth / 2, rO As Double = dblGearOD / 2
            ' rw is the worm's outside radius plus (clearance coefficient − x1 − x2)·m, since the
            ' whole depth less both addenda leaves only that.
            Dim a As Double = dblCenterDistance, rw As Double = dblWormOD / 2 + dblWholeDepth - dblAddendumGear - dblAddendumWorm
            ' Open profile: up the left face, across the rim in 12 chords, down the right face and
            ' back along the axis, which closes the half-section for the revolve.
            AddLine(col, -h, 0, -h, rO)
            Dim xPrev As Double = -h, yPrev As Double = rO
            Const n As Integer = 12
            For i As Integer = 0 To n
                Dim x As Double = -h + 2 * h * i / n
                Dim y As Double = rO
                ' Inside |x| < rw the rim follows the circle of radius rw about the worm axis, a −
                ' √(rw² − x²), and never above the outside radius.
                If Math.Abs(x) < rw Then y = Math.Min(rO, a - Math.Sqrt(rw ^ 2 - x ^ 2))
                ' Only points from i = 1 on draw a chord, each from the previous point.
                If i > 0 Then AddLine(col, xPrev, yPrev, x, y)
                xPrev = x : yPrev = y
            Next
            AddLine(col, h, yPrev, h, 0)
            AddLine(col, h, 0, -h, 0)
            Return col
        End Get
    End Property

    ''' <summary>
    ''' The wheel for the CAD system: the blank revolve, hubs, bore and keyway, and the tooth
    ''' space lofted through intNumOfSketches transverse sections across the face (or, for the
    ''' Cavity method, left to CreateAdvanceWormGearRev1).
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PartCADGear(ByVal myAP As AssyPosition) As PartFeaturesALL
        Get
            Dim tmpPart As New PartFeaturesALL
            ' Units is set to Inch, the same factor the component's lengths use, so the CAD side
            ' can scale the sketches.
            tmpPart.Units = Inch
            tmpPart.PartName = strName & "_wheel"
            Dim tmpAxis As LineCI = NewAxis()
            With tmpPart.SketchRevolveBase
                .Axis = tmpAxis
                .Name = strName & "_wheel"
                .Degrees = 360
                .IsCut = False
                .SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                .SketchCI.Entities = colRevolveEntitiesGear
                .SketchCI.SketchName = "SketchRevolve" & strName
            End With
            With tmpPart.HubRevolve1
                .SketchCI.Entities = colHubRevolveEntities(1, dblMidPlane)
                .SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                .SketchCI.SketchName = "HubSketchSide1"
                .Name = "HubRevolve1"
                .Degrees = 360
                ' A side with no positive projection becomes a cut revolve instead of an added
                ' hub.
                .IsCut = dblHubProjectionSide(1) <= 0
            End With
            With tmpPart.HubRevolve2
                .SketchCI.Entities = colHubRevolveEntities(2, dblMidPlane)
                .SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                .SketchCI.SketchName = "HubSketchSide2"
                .Name = "HubRevolve2"
                .Degrees = 360
                .IsCut = dblHubProjectionSide(2) <= 0
            End With
            With tmpPart.TaperBoreRevolve
                ' The bore and keyway sketches come from the inherited hub routines, called with
                ' this wheel and 0.
                .SketchCI.Entities = colBoreCutRevolveEntities(Me, 0)
                .SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                .SketchCI.SketchName = "BoreRevolveSketch"
                .Axis = tmpAxis
                .Degrees = 360
                .IsCut = True
                .Name = "BoreRevolveCut"
            End With
            With tmpPart.Keyway
                .SketchCI.Entities = colKeyway(Me, 0)
                .SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                .SketchCI.SketchName = "KeywaySketch"
                .Name = "Keyway"
                .IsCut = True
            End With
            ' With the Cavity method no tooth sketches are made here; only the cut method is set
            ' on the part.
            If m_enmCutMethod = CutMethod.Cavity Then
                tmpPart.WormWheelCutMethod = PartFeaturesALL.WormWheelCutType.Cavity
            Else
                Dim n As Short = intNumOfSketches
                Dim h As Double = dblGearFaceWidth / 2
                With tmpPart.SketchLoftTooth
                    .Name = "ToothCut" & strName
                    .IsCut = True
                    .intSketches = n
                    For i As Integer = 0 To n - 1
                        ' Sections run from −1.05h to +1.05h, so the first and last lie 5% of the
                        ' half width beyond each face. With 9 sketches the step is 2.1h / 8.
                        Dim z As Double = -h * 1.05 + 2.1 * h * i / (n - 1)
                        Dim sk As New SketchCI
                        Dim sp As New SplineCI
                        ' Each section is a 3D spline through the triples of WheelSpaceSection at
                        ' that z.
                        sp.DB = WheelSpaceSection(z)
                        sp.Construction = False
                        sp.Is2d = False
                        sk.Entities = New Collection
                        sk.Entities.Add(sp)
                        sk.SketchName = "ToothSection" & (i + 1).ToString & strName
                        .Sketch(i) = sk
                        .Offset(i) = z
                        ' Sections at z ≥ 0 are flagged for one plane direction, those below for
                        ' the other, with Offset carrying the distance.
                        .blnPlaneDirection(i) = z >= 0
                    Next
                End With
            End If
            tmpPart.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
            ' The tooth cut is patterned around the axis; the enum names how many teeth (All, First_10,
            ' None) and is counted as Spur.intTeethToPattern counts it.
            tmpPart.Pattern.Name = "Pattern" & strName
            tmpPart.Pattern.PatternType = EntitiesCI.PatternType.Circular
            ' One tooth pitch in radians, 2π / 30 ≈ 0.2094 for the defaults.
            tmpPart.Pattern.RepeatIncrement = 2 * Math.PI / intNumberOfTeeth
            ' Choose is 1-based, so the enum value + 1 selects All → every tooth, First_10 → at
            ' most ten, None → 0.
            tmpPart.Pattern.TeethToPattern = CShort(Choose(Teeth_To_Pattern + 1, intNumberOfTeeth, Math.Min(10, intNumberOfTeeth), 0))
            Return tmpPart
        End Get
    End Property

    ''' <summary>
    ''' The worm for the CAD system: a cylinder of the worm outside diameter over the worm length,
    ''' the bore, and the thread space (its axial section: a trapezoid from the outside diameter to
    ''' the root with the flanks at the axial pressure angle) swept along a helix of the worm lead.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PartCADworm() As PartFeaturesALL
        Get
            Dim tmpPart As New PartFeaturesALL
            tmpPart.Units = Inch
            tmpPart.PartName = strName & "_worm"
            Dim tmpAxis As LineCI = NewAxis()
            ' A bore of zero gives rB = 0, and the worm is then revolved solid down to the axis.
            Dim L As Double = dblWormLength / 2, rO As Double = dblWormOD / 2, rB As Double = m_dblBoreWorm / 2
            Dim col As New Collection
            ' Closed rectangle over the worm length, from the bore radius to the outside radius.
            ' The revolve about X turns it into the worm blank.
            AddLine(col, -L, rB, -L, rO)
            AddLine(col, -L, rO, L, rO)
            AddLine(col, L, rO, L, rB)
            AddLine(col, L, rB, -L, rB)
            With tmpPart.SketchRevolveBase
                .Axis = tmpAxis
                .Name = strName & "_worm"
                .Degrees = 360
                .IsCut = False
                .SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                .SketchCI.Entities = col
                .SketchCI.SketchName = "SketchRevolve" & strName & "_worm"
            End With
            ' thread space in the axial section at the start of the helix
            Dim tanA As Double = Math.Tan(dblPressureAngleAxial)
            Dim e As Double = dblAxialPitch - dblToothThicknessWorm         'space width at d1
            Dim rp As Double = dblWormPitchDiameter / 2, rf As Double = dblWormRootDiameter / 2
            ' The space widens by tan α per unit of height above d1 and narrows below it, floored
            ' at zero. Defaults: eTop ≈ 3.142 + 4 × 0.364 ≈ 4.598 mm, eRoot ≈ 3.142 − 4.8 × 0.364
            ' ≈ 1.395 mm.
            Dim eTop As Double = e + 2 * (rO - rp) * tanA, eRoot As Double = Math.Max(0, e - 2 * (rp - rf) * tanA)
            Dim sp As New Collection
            ' The trapezoid is centred on x = −L at the start of the worm. Its top sits 2% above
            ' the outside radius, so the swept cut clears the blank surface.
            AddLine(sp, -L - eTop / 2, rO * 1.02, -L + eTop / 2, rO * 1.02)
            AddLine(sp, -L + eTop / 2, rO * 1.02, -L + eRoot / 2, rf)
            AddLine(sp, -L + eRoot / 2, rf, -L - eRoot / 2, rf)
            AddLine(sp, -L - eRoot / 2, rf, -L - eTop / 2, rO * 1.02)
            With tmpPart.WormHelix
                .HelixName = "WormHelix" & strName
                .dblHelixDiameter = dblWormPitchDiameter
                .intWormThreads = m_intThreads
                .StartPlane = PartFeaturesALL.PlanesCI.Right
                ' The helix start plane is offset by half the worm length.
                .dblPlaneOffset = L
                .HelixPlaneName = "WormHelixPlane"
                .dblWormLead = dblWormLead
                .Reversed = False
                ' Right-hand worms sweep clockwise and left-hand ones counter-clockwise. The
                ' drawing reverses its helix sign in the same way.
                .Clockwise = (m_enmDirection = Direction.Right_Hand)
                .FlipPlaneDirection = False
                .SketchName = "HelixSketch" & strName
                .SketchCI.Entities = sp
                .SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                .SketchCI.SketchName = "ThreadSketch" & strName
                .CutName = "ThreadCut" & strName
                .IsCut = True
            End With
            Return tmpPart
        End Get
    End Property
#End Region

End Class
