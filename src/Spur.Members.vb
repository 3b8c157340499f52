Imports System.ComponentModel
Imports System.Math

''' <summary>
''' Kind of tip (APL) or root (BPL) profile relief applied to a spur tooth flank.
''' </summary>
Public Enum ToothProfileModification
    None = 0
    Linear = 1
    Parabolic = 2
End Enum

''' <summary>
''' AGMA rounding of the tolerance formulas: the result keeps two significant figures.
''' </summary>
Public Module Tolerance
    ''' <summary>
    ''' Zero returns at once because Log10(0) is negative infinity. The scale comes from the
    ''' magnitude, so negative values keep their sign.
    ''' </summary>
    Public Function gtRound(ByVal dblValue As Double) As Double
        If dblValue = 0 Then Return 0
        ' Scale is a power of ten one below the leading digit: 0.0347 gives 10^(−2 − 1) = 0.001,
        ' and 1234 gives 100.
        Dim dblScale As Double = 10 ^ (Floor(Log10(Abs(dblValue))) - 1)
        ' 0.0347 becomes 35 × 0.001 = 0.035, and 1234 becomes 12 × 100 = 1200. Math.Round defaults
        ' to half-to-even, so 125 gives 12 × 10 = 120.
        Return Round(dblValue / dblScale) * dblScale
    End Function
End Module

''' <summary>
''' Spur/helical gear data: the stored design values and the involute geometry worked out from
''' them (AGMA 201/ISO 21771). Lengths are in the component's units: Inch is 1 for inches and 25.4
''' for millimetres, pitches are always per inch.
''' </summary>
Partial Public Class Spur
    Inherits Materials

#Region "Nested enums"
    ''' <summary>Legacy planet flag; True_Disable_for_Planet_Carrier matches Options.PlanetMode.None.</summary>
    Enum PlanetMode
        True_Disable_for_Planet_Carrier = 0
    End Enum

    ''' <summary>Hand of helix as the legacy CAD custom properties name it.</summary>
    Enum iHelixDirection
        dumRightDirection = 0
        dumLeftDirection = 1
    End Enum
#End Region

#Region "Stored values"
    Private m_intNumberOfTeeth As Integer = 20
    Private m_dblNormalPitch As Double = 10
    Private m_dblNormalPressureAngle As Double = 20
    Private m_dblFaceWidth As Double = 1
    Private m_dblAddModCoef As Double
    Private m_dblAddModCoefFaceGearMate As Double
    Private m_intFaceGearMateTeeth As Integer = 20
    Private m_dblAddendumCoef As Double = 1
    Private m_dblClearanceCoef As Double = 0.25
    Private m_dblBacklash As Double
    ''' <summary>
    ''' Negative means "not set": dblToothThicknessMinimum then works the minimum out. SwitchUnits
    ''' leaves it unscaled while it is negative.
    ''' </summary>
    Private m_dblToothThicknessMinimum As Double = -1
    Private m_dblToothTipRadius As Double
    Private m_dblToppingAdjustment As Double
    Private m_dblPinDiameter As Double
    Private m_dblBlankODInternal As Double
    Private m_dblPitchDepthRack As Double
    Private m_dblFellowsDenominator As Double
    Private m_enmStandard As Standards = Standards.Coarse_Pitch_Involute_20deg
    Private m_enmExternalInternalRack As ExternalInternalRack = ExternalInternalRack.External
    Private m_enmHelixDirection As HelixDirection = HelixDirection.Right_Hand
    Private m_enmCodeToothThickness As ToothThicknessCode = ToothThicknessCode.A
    Private m_enmManufacturingMethod As ManufacturingMethod = ManufacturingMethod.Hobbing
    Private m_enmCrowning As Crowning = Crowning.None
    Private m_enmISOGrade As ISO1328 = ISO1328.Q_8
    Private m_enmDINQuality As DIN = DIN.DIN_8
    Private m_enmDINAllowance As DINAllowanceSeries = DINAllowanceSeries.none
    Private m_strDINToleranceSeries As String = "none"
    Private m_intSuccessivePitches As Integer = 3
    Private m_blnVisible As Boolean = True
    Private m_blnLockCenterDistanceActual As Boolean
    Private m_strPath As String = "File Not Saved"
    Private m_objAnnotation As AnnotationSpur = New AnnotationSpur
    Private m_intLoadingType As Integer
    ''' <summary>
    ''' Twelve slots read through Sizing: indices 0 to 9 hold the factors exposed below, each
    ''' defaulting to 1. Index 10 is what dblCp returns when the material sum is not positive, and
    ''' index 11 backs dblSac.
    ''' </summary>
    Private m_dblSizing() As Double = {1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 2300, 100000}
    Private m_enmAPLType As ToothProfileModification
    Private m_enmBPLType As ToothProfileModification
    ''' <summary>
    ''' Six slots, in the component's length units: 0 and 1 are tip relief amount and length, 2 and
    ''' 3 are root relief amount and length. SwitchUnits scales every slot.
    ''' </summary>
    Private m_dblProfileMod() As Double = New Double(5) {}
    ''' <summary>
    ''' NonSerialized, so a deserialized gear starts with the flag False.
    ''' </summary>
    <NonSerialized> Private m_blnDirty As Boolean
    Private m_enmGearType As GearType = GearType.Driver
    ' Lengths set directly under Free_Form (0 = worked out from the coefficients); Gear_Standard clears them.
    Private m_dblFreeAddendum, m_dblFreeDedendum, m_dblFreeMajorDiameter, m_dblFreeFilletRadius As Double
    ''' <summary>
    ''' Created on the first write through strNotice. Being NonSerialized, it is Nothing again after
    ''' deserialization until the next write.
    ''' </summary>
    <NonSerialized> Private m_colNotices As Dictionary(Of Short, String)
#End Region

    ''' <summary>
    ''' The arrays are sized here because SwitchUnits indexes m_dblStream(0) and m_dblStream(4)
    ''' directly. A gear built through this constructor can therefore change units at once.
    ''' </summary>
    Public Sub New(ByVal Name As String)
        strName = Name
        m_intStream = New Integer(17) {}
        m_dblStream = New Double(9) {}
        m_dblCenterDistanceExtension = New Double(9) {}
    End Sub

#Region "Flags"
    ''' <summary>
    ''' Notices by slot number; slot 55 holds the face gear mate's tooth count check, written when
    ''' AssyPosition.intMateType is read.
    ''' </summary>
    <Browsable(False)> Default Public Property strNotice(ByVal intSlot As Short) As String
        Get
            ' TryGetValue leaves strText as Nothing for a slot never written, so an unset slot
            ' reads as Nothing. Reading does not create the dictionary.
            Dim strText As String = Nothing
            If m_colNotices IsNot Nothing Then m_colNotices.TryGetValue(intSlot, strText)
            Return strText
        End Get
        Set(ByVal value As String)
            ' Lazy creation also covers a gear that came back from deserialization, where the
            ' NonSerialized dictionary is Nothing.
            If m_colNotices Is Nothing Then m_colNotices = New Dictionary(Of Short, String)
            ' The indexer assignment adds a new slot or overwrites an existing one, so writing a
            ' slot twice keeps only the last text.
            m_colNotices(intSlot) = value
        End Set
    End Property

    ''' <summary>The gear's part in a planetary set, as the planetary setup gives it.</summary>
    <Browsable(False)> Public Property Gear_Type As GearType
        Get
            Return m_enmGearType
        End Get
        Set(value As GearType)
            m_enmGearType = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows hides the base member by name. Code holding this gear as a Materials reference
    ''' reaches the base member, not this flag.
    ''' </summary>
    <Browsable(False)> Public Shadows Property IsDirty As Boolean
        Get
            Return m_blnDirty
        End Get
        Set(value As Boolean)
            m_blnDirty = value
        End Set
    End Property

    ''' <summary>True for the pinion (objSpurGear1), which the pinion-side text boxes follow.</summary>
    <Browsable(False)> Public ReadOnly Property blnIsMePinion As Boolean
        Get
            ' Reference comparison with the pair's first gear. A separate Spur with identical
            ' values still reads False.
            Return Me Is DefaultGTX.objSpurGear1
        End Get
    End Property

    <Browsable(False)> Public Property blnVisible As Boolean
        Get
            Return m_blnVisible
        End Get
        Set(value As Boolean)
            m_blnVisible = value
        End Set
    End Property

    ''' <summary>
    ''' Forwards to the pinion whatever instance it is called on, so reading it on the gear gives
    ''' the pinion's flag.
    ''' </summary>
    <Browsable(False)> Public Property Visiblep As Boolean
        Get
            Return DefaultGTX.objSpurGear1.blnVisible
        End Get
        Set(value As Boolean)
            DefaultGTX.objSpurGear1.blnVisible = value
        End Set
    End Property

    ''' <summary>
    ''' Forwards to the second gear of DefaultGTX regardless of which instance is asked.
    ''' </summary>
    <Browsable(False)> Public Property Visibleg As Boolean
        Get
            Return DefaultGTX.objSpurGear2.blnVisible
        End Get
        Set(value As Boolean)
            DefaultGTX.objSpurGear2.blnVisible = value
        End Set
    End Property

    <Browsable(False)> Public Property blnLockCenterDistanceActual As Boolean
        Get
            Return m_blnLockCenterDistanceActual
        End Get
        Set(value As Boolean)
            m_blnLockCenterDistanceActual = value
        End Set
    End Property

    <Browsable(False)> Public Shadows Property strPath As String
        Get
            Return m_strPath
        End Get
        Set(value As String)
            m_strPath = value
        End Set
    End Property

    <Browsable(False)> Public Property Annotation As AnnotationSpur
        Get
            ' The getter never returns Nothing: if Nothing was assigned through the setter, a
            ' fresh AnnotationSpur replaces it on the next read.
            If m_objAnnotation Is Nothing Then m_objAnnotation = New AnnotationSpur
            Return m_objAnnotation
        End Get
        Set(value As AnnotationSpur)
            m_objAnnotation = value
        End Set
    End Property

#End Region

#Region "Part Units"
    <Category("b Part Modeling"), Description("Sets the units for the component, select inches or mm.")>
    Public Overrides Property Units() As ciUnits
        Get
            Return m_intUnits
        End Get
        Set(ByVal value As ciUnits)
            ' Runs before the store: SwitchUnits reads the old units.
            SwitchUnits(value)
            m_intUnits = value
        End Set
    End Property

    ''' <summary>
    ''' Converts the stored lengths when the units change. Pitches are per inch, and the values
    ''' worked out with Inch follow by themselves.
    ''' </summary>
    Public Sub SwitchUnits(ByVal Value As ciUnits)
        ' Same units in and out means nothing is scaled, so repeated sets of the same value leave
        ' the lengths alone.
        If Value = Units Then Exit Sub
        ' Units still holds the old value here. Going from inches to millimetres multiplies by
        ' 25.4, so a 1 in face width becomes 25.4 mm; the reverse divides.
        Dim f As Double = If(Units = ciUnits.Inches, 25.4#, 1 / 25.4#)
        m_dblFaceWidth *= f : m_dblBacklash *= f : m_dblToothTipRadius *= f : m_dblToppingAdjustment *= f
        m_dblPinDiameter *= f : m_dblBlankODInternal *= f : m_dblPitchDepthRack *= f
        m_dblFreeAddendum *= f : m_dblFreeDedendum *= f : m_dblFreeMajorDiameter *= f : m_dblFreeFilletRadius *= f
        ' The sentinel stays negative and unscaled, so the minimum keeps being worked out after
        ' the switch.
        If m_dblToothThicknessMinimum > 0 Then m_dblToothThicknessMinimum *= f
        ' Only slots 0 and 4 of m_dblStream are lengths to scale; the other slots keep their
        ' values.
        m_dblStream(0) *= f : m_dblStream(4) *= f
        If m_dblProfileMod IsNot Nothing Then
            For i As Integer = 0 To m_dblProfileMod.Length - 1
                m_dblProfileMod(i) *= f
            Next
        End If
        ' The bore is an indexed property keyed by the gear itself and is scaled in place through
        ' it.
        dblBore(Me) *= f
        dblBoreChamfer *= f : m_dblKeyWidth *= f : m_dblKeyDepth *= f
        ' Hub values are kept per side, 1 and 2, and both sides are scaled.
        For i As Short = 1 To 2
            dblHubDiameterSide(i) *= f
            dblHubProjectionSide(i) *= f
            dblHubFilletSide(i) *= f
        Next
    End Sub
#End Region

#Region "Basic values"
    <Browsable(False)> Public Property intNumberOfTeeth As Integer
        Get
            Return m_intNumberOfTeeth
        End Get
        Set(value As Integer)
            ' Zero, negative and unchanged counts are ignored, so IsDirty is raised only by a real
            ' change of count.
            If value > 0 AndAlso value <> m_intNumberOfTeeth Then
                m_intNumberOfTeeth = value
                IsDirty = True
            End If
        End Set
    End Property

    ''' <summary>Teeth of the virtual spur gear of a helical gear, N / cos³β.</summary>
    <Browsable(False)> Public ReadOnly Property intNumberOfTeethVitrual As Integer
        Get
            ' Worked example: N = 20 at β = 30°, cos³β = 0.6495, 20 / 0.6495 = 30.79, rounded to
            ' 31. A spur gear gives N itself.
            Return CInt(Round(intNumberOfTeeth / Cos(dblHelicalAngle * PI / 180) ^ 3))
        End Get
    End Property

    <Browsable(False)> Public Property dblHelicalAngle As Double
        Get
            Return m_dblHelicalAngle
        End Get
        Set(value As Double)
            ' Keeping 0 ≤ β < 90 keeps cos β positive, so the divisions by dblHelicalFactor
            ' elsewhere never divide by zero or flip sign. Out-of-range values are dropped
            ' silently.
            If value >= 0 And value < 90 Then m_dblHelicalAngle = value
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property isHelical As Boolean
        Get
            ' Angles up to 0.0001° count as spur, so dblLeadLength returns 0 for them.
            Return m_dblHelicalAngle > 0.0001
        End Get
    End Property

    ''' <summary>cos β: transverse pitch = normal pitch × cos β.</summary>
    <Browsable(False)> Public ReadOnly Property dblHelicalFactor As Double
        Get
            Return Cos(m_dblHelicalAngle * PI / 180)
        End Get
    End Property

    ''' <summary>Normal diametral pitch, teeth per inch of normal pitch diameter.</summary>
    <Browsable(False)> Public Property dblNormalPitch As Double
        Get
            Return m_dblNormalPitch
        End Get
        Set(value As Double)
            ' Zero, negative, infinite and NaN values all fail this test and leave the stored
            ' pitch unchanged.
            If value > 0 And Not Double.IsInfinity(value) Then m_dblNormalPitch = value
        End Set
    End Property

    ''' <summary>Transverse diametral pitch.</summary>
    <Browsable(False)> Public Property dblDiametralPitch As Double
        Get
            ' Example: Pn = 10 at β = 30° gives Pt = 10 × 0.866 = 8.66. At β = 0 the two pitches
            ' are equal.
            Return m_dblNormalPitch * dblHelicalFactor
        End Get
        Set(value As Double)
            ' Stored as normal pitch, so Pt = 8.66 at β = 30° is saved as Pn = 10. The
            ' dblNormalPitch guards apply to the result.
            dblNormalPitch = value / dblHelicalFactor
        End Set
    End Property

    ''' <summary>Transverse module in mm, 25.4 / transverse pitch.</summary>
    <Browsable(False)> Public Property dblModule As Double
        Get
            ' Pitches are per inch whatever the Units, so the module is always in millimetres. Pt
            ' = 10 gives 2.54 mm.
            Return 25.4 / dblDiametralPitch
        End Get
        Set(value As Double)
            ' Goes through dblDiametralPitch, so the module is turned into a normal pitch using
            ' the current helix angle.
            If value > 0 Then dblDiametralPitch = 25.4 / value
        End Set
    End Property

    <Browsable(False)> Public Property dblNormalModule As Double
        Get
            Return 25.4 / m_dblNormalPitch
        End Get
        Set(value As Double)
            If value > 0 Then dblNormalPitch = 25.4 / value
        End Set
    End Property

    <Browsable(False)> Public Property dblNormalPressureAngle As Double
        Get
            ' Named standards fix the angle; only standards falling into Case Else use the stored
            ' value.
            Select Case Gear_Standard
                Case Standards.Fine_Pitch_Involute_14deg
                    Return 14.5
                Case Standards.Coarse_Pitch_Involute_25deg, Standards.Fine_Pitch_Involute_25deg
                    Return 25
                Case Standards.Coarse_Pitch_Involute_20deg, Standards.Fine_Pitch_Involute_20deg, Standards.Stub_Involute_20deg, Standards.DIN_867, Standards.PGT1_Tooth_Form, Standards.PGT2_Tooth_Form, Standards.PGT3_Tooth_Form, Standards.PGT4_Tooth_Form, Standards.JIS_B_1701_1973, Standards.ISO_1328_1995, Standards.BS_436
                    Return 20
                Case Standards.Company_Standard_1, Standards.Company_Standard_2, Standards.Company_Standard_3
                    ' The three company cases match those in objCompanyStandard, so the lookup is
                    ' not Nothing here.
                    Return objCompanyStandard.dblPressureAngleNormal
                Case Else
                    Return m_dblNormalPressureAngle
            End Select
        End Get
        Set(value As Double)
            ' The setter stores even while a standard overrides the getter. The stored angle shows
            ' again once Gear_Standard reaches Case Else.
            If value > 0 And value < 45 Then m_dblNormalPressureAngle = value
        End Set
    End Property

    ''' <summary>Transverse pressure angle in degrees, atan(tan φn / cos β).</summary>
    <Browsable(False)> Public Property dblPressureAngle As Double
        Get
            ' Example: φn = 20°, β = 30°: tan 20° / 0.866 = 0.4203, atan gives 22.80°. For a spur
            ' gear the result equals φn.
            Return Atan(Tan(dblNormalPressureAngle * PI / 180) / dblHelicalFactor) * 180 / PI
        End Get
        Set(value As Double)
            ' Stores the normal angle, so the 0 to 45° guard of dblNormalPressureAngle applies to
            ' the converted value.
            dblNormalPressureAngle = Atan(Tan(value * PI / 180) * dblHelicalFactor) * 180 / PI
        End Set
    End Property

    ''' <summary>Transverse circular pitch, π / Pt.</summary>
    <Browsable(False)> Public Property dblCirclePitch As Double
        Get
            ' Inch puts the result in component units: Pt = 10 gives 0.3142 in, or 7.98 mm when
            ' Inch is 25.4.
            Return PI / dblDiametralPitch * Inch
        End Get
        Set(value As Double)
            ' Inverse of the getter. A 0.3142 in pitch with Inch = 1 gives Pt = 10, then stored as
            ' normal pitch.
            If value > 0 Then dblDiametralPitch = PI / value * Inch
        End Set
    End Property

    <Browsable(False)> Public Property dblFaceWidth As Double
        Get
            Return m_dblFaceWidth
        End Get
        Set(value As Double)
            ' Zero and negative widths are ignored, keeping dblMidPlane positive.
            If value > 0 Then m_dblFaceWidth = value
        End Set
    End Property

    ''' <summary>Distance from the face centre to either face, where the helix planes start.</summary>
    <Browsable(False)> Public ReadOnly Property dblMidPlane As Double
        Get
            Return dblFaceWidth / 2
        End Get
    End Property

    <Browsable(False)> Public Property Gear_Standard As Standards
        Get
            Return m_enmStandard
        End Get
        Set(value As Standards)
            ' While blnLocked is True nothing changes, including the free-form lengths.
            If blnLocked Then Exit Property
            m_enmStandard = value
            ' Switching standard drops any free-form lengths. Their getters then fall back to the
            ' coefficients, even if Free_Form is chosen again.
            m_dblFreeAddendum = 0 : m_dblFreeDedendum = 0 : m_dblFreeMajorDiameter = 0 : m_dblFreeFilletRadius = 0
        End Set
    End Property

    ''' <summary>The options' company standard that Gear_Standard names, else Nothing.</summary>
    Private ReadOnly Property objCompanyStandard As CompanyStandard
        Get
            ' Only the three company standards map to an options object; every other standard
            ' yields Nothing.
            Select Case Gear_Standard
                Case Standards.Company_Standard_1
                    Return objOptions.objCS1
                Case Standards.Company_Standard_2
                    Return objOptions.objCS2
                Case Standards.Company_Standard_3
                    Return objOptions.objCS3
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property

    <Browsable(False)> Public Property External_Internal_Rack As ExternalInternalRack
        Get
            Return m_enmExternalInternalRack
        End Get
        Set(value As ExternalInternalRack)
            m_enmExternalInternalRack = value
        End Set
    End Property

    <Category("c Helical"), Description("Hand of the helix.")>
    Public Property Helix_Direction As HelixDirection
        Get
            Return m_enmHelixDirection
        End Get
        Set(value As HelixDirection)
            m_enmHelixDirection = value
        End Set
    End Property

    <Browsable(False)> Public Property Crowning_Type As Crowning
        Get
            Return m_enmCrowning
        End Get
        Set(value As Crowning)
            m_enmCrowning = value
        End Set
    End Property

    <Browsable(False)> Public Property Manufacturing_Method As ManufacturingMethod
        Get
            Return m_enmManufacturingMethod
        End Get
        Set(value As ManufacturingMethod)
            m_enmManufacturingMethod = value
        End Set
    End Property

    <Browsable(False)> Public Property Code_Tooth_Thickness As ToothThicknessCode
        Get
            ' A stored 0 reads as code A, so an unset field still yields a valid code.
            If m_enmCodeToothThickness = 0 Then Return ToothThicknessCode.A
            Return m_enmCodeToothThickness
        End Get
        Set(value As ToothThicknessCode)
            m_enmCodeToothThickness = value
        End Set
    End Property

    <Category("j Tolerances AGMA"), Description("AGMA quality class of this gear.")>
    Public Property AGMA_Class As AGMA
        Get
            ' The value is kept in m_strAGMA_Class, a field declared outside this file, with no
            ' checks.
            Return m_strAGMA_Class
        End Get
        Set(value As AGMA)
            m_strAGMA_Class = value
        End Set
    End Property
#End Region

#Region "Tooth proportions"
    <Browsable(False)> Public Property dblAddModCoef As Double
        Get
            Return m_dblAddModCoef
        End Get
        Set(value As Double)
            ' Flags dirty only on a real change; the store happens in both cases.
            If m_dblAddModCoef <> value Then IsDirty = True
            m_dblAddModCoef = value
        End Set
    End Property

    <Browsable(False)> Public Property dblAddModCoefFaceGearMate As Double
        Get
            Return m_dblAddModCoefFaceGearMate
        End Get
        Set(value As Double)
            m_dblAddModCoefFaceGearMate = value
        End Set
    End Property

    <Browsable(False)> Public Property intFaceGearMateTeeth As Integer
        Get
            Return m_intFaceGearMateTeeth
        End Get
        Set(value As Integer)
            ' Non-positive counts are ignored, so the stored count stays at least 1.
            If value > 0 Then m_intFaceGearMateTeeth = value
        End Set
    End Property

    ''' <summary>Addendum modification x·m as a length.</summary>
    <Browsable(False)> Public ReadOnly Property dblAddendumModification As Double
        Get
            ' Uses the normal pitch: x = 0.5, Pn = 10 gives 0.05 in, or 1.27 mm with Inch = 25.4.
            Return m_dblAddModCoef / m_dblNormalPitch * Inch
        End Get
    End Property

    ''' <summary>Fellows stub: the second (depth) pitch of the P1/P2 pair.</summary>
    <Browsable(False)> Public Property dblFellowsStubDenominator As Double
        Get
            ' Unset or non-positive falls back to 1.25 × Pn, which makes the Fellows addendum
            ' coefficient Pn / (1.25 Pn) = 0.8.
            If m_dblFellowsDenominator <= 0 Then Return m_dblNormalPitch * 1.25
            Return m_dblFellowsDenominator
        End Get
        Set(value As Double)
            m_dblFellowsDenominator = value
        End Set
    End Property

    ''' <summary>Addendum coefficient of the basic rack of the chosen standard.</summary>
    <Browsable(False)> Public Property dblAddendumCoef As Double
        Get
            Select Case Gear_Standard
                Case Standards.Stub_Involute_20deg
                    Return 0.8
                Case Standards.Fellows_Stub
                    ' The P1/P2 ratio: an 8/10 stub gives 0.8.
                    Return m_dblNormalPitch / dblFellowsStubDenominator
                Case Standards.Custom_Coefficients, Standards.Free_Form
                    ' Only these two standards read the stored coefficient; the setter's value has
                    ' no effect under the others.
                    Return m_dblAddendumCoef
                Case Standards.Company_Standard_1, Standards.Company_Standard_2, Standards.Company_Standard_3
                    ' objCompanyStandard is not Nothing for these three cases.
                    Return objCompanyStandard.dblAddendumCoefficient
                Case Else
                    Return 1
            End Select
        End Get
        Set(value As Double)
            m_dblAddendumCoef = value
        End Set
    End Property

    ''' <summary>Clearance coefficient: 0.25 coarse pitch, 0.2 + 0.002 in fine pitch, 0.2 stub.</summary>
    <Browsable(False)> Public Property dblClearanceCoef As Double
        Get
            Select Case Gear_Standard
                Case Standards.Stub_Involute_20deg
                    Return 0.2
                Case Standards.Fine_Pitch_Involute_14deg, Standards.Fine_Pitch_Involute_20deg, Standards.Fine_Pitch_Involute_25deg
                    ' The fine-pitch clearance 0.2/P + 0.002 in becomes a coefficient by
                    ' multiplying by P. Pn = 20 gives 0.2 + 0.04 = 0.24.
                    Return 0.2 + 0.002 * m_dblNormalPitch
                Case Standards.Fellows_Stub
                    ' Same P1/P2 ratio as the addendum: 8/10 gives 0.25 × 0.8 = 0.2.
                    Return 0.25 * m_dblNormalPitch / dblFellowsStubDenominator
                Case Standards.PGT1_Tooth_Form, Standards.PGT2_Tooth_Form, Standards.PGT3_Tooth_Form, Standards.PGT4_Tooth_Form
                    Return 0.43
                Case Standards.British_Standard_Class_A1, Standards.British_Standard_Class_A2_B_and_C, Standards.BS_436
                    Return 0.25
                Case Standards.Custom_Coefficients, Standards.Free_Form
                    Return m_dblClearanceCoef
                Case Standards.Company_Standard_1, Standards.Company_Standard_2, Standards.Company_Standard_3
                    Return objCompanyStandard.dblClearanceCoefficient
                Case Else
                    Return 0.25
            End Select
        End Get
        Set(value As Double)
            m_dblClearanceCoef = value
        End Set
    End Property

    ''' <summary>
    ''' Addendum (ka + x) / Pn; for an internal gear the modification works inward. A length set
    ''' here holds under Free_Form.
    ''' </summary>
    <Browsable(False)> Public Property dblAddendum As Double
        Get
            ' A free length counts only when it is positive and the standard is Free_Form. A 0
            ' falls through to the coefficient formula.
            If m_dblFreeAddendum > 0 And Gear_Standard = Standards.Free_Form Then Return m_dblFreeAddendum
            If External_Internal_Rack = ExternalInternalRack.Internal Then
                ' Example: ka = 1, x = 0.2, Pn = 10 gives 0.08 in here, against 0.12 in for an
                ' external gear.
                Return (dblAddendumCoef - m_dblAddModCoef) / m_dblNormalPitch * Inch
            End If
            Return (dblAddendumCoef + m_dblAddModCoef) / m_dblNormalPitch * Inch
        End Get
        Set(value As Double)
            m_dblFreeAddendum = value
        End Set
    End Property

    ''' <summary>
    ''' Dedendum (ka + c − x) / Pn plus the additional clearance (inches). A length set here holds
    ''' under Free_Form.
    ''' </summary>
    <Browsable(False)> Public Property dblDedendum As Double
        Get
            If m_dblFreeDedendum > 0 And Gear_Standard = Standards.Free_Form Then Return m_dblFreeDedendum
            Dim dblX As Double = m_dblAddModCoef
            If External_Internal_Rack = ExternalInternalRack.Internal Then dblX = -dblX
            ' The additional clearance is multiplied by Inch, so it is held in inches. Example: ka
            ' = 1, c = 0.25, x = 0, Pn = 10, no extra clearance gives 0.125 in.
            Return (dblAddendumCoef + dblClearanceCoef - dblX) / m_dblNormalPitch * Inch + dblClearanceAdditional * Inch
        End Get
        Set(value As Double)
            m_dblFreeDedendum = value
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property dblWholeDepth As Double
        Get
            ' With the defaults (ka = 1, c = 0.25, x = 0, Pn = 10): 0.1 + 0.125 = 0.225 in.
            Return dblAddendum + dblDedendum
        End Get
    End Property

    <Browsable(False)> Public Property dblToppingAdjustment As Double
        Get
            Return m_dblToppingAdjustment
        End Get
        Set(value As Double)
            ' Negative values are ignored; 0 means no topping.
            If value >= 0 Then m_dblToppingAdjustment = value
        End Set
    End Property

    ''' <summary>Outside diameter; for an internal gear its root diameter. A length set here holds under Free_Form.</summary>
    <Browsable(False)> Public Property dblMajorDiameter As Double
        Get
            ' As with dblAddendum, a free value applies only when positive under Free_Form.
            If m_dblFreeMajorDiameter > 0 And Gear_Standard = Standards.Free_Form Then Return m_dblFreeMajorDiameter
            Select Case External_Internal_Rack
                Case ExternalInternalRack.Internal
                    ' For an internal gear the largest diameter is the root, so the dedendum is
                    ' added outward.
                    Return dblPitchDiameter + 2 * dblDedendum
                Case ExternalInternalRack.Rack
                    Return 0
                Case Else
                    ' Example: d = 2 in, ha = 0.1 in, no topping gives 2.2 in. Topping removes
                    ' twice its value from the diameter.
                    Return dblPitchDiameter + 2 * dblAddendum - 2 * m_dblToppingAdjustment
            End Select
        End Get
        Set(value As Double)
            m_dblFreeMajorDiameter = value
        End Set
    End Property

    ''' <summary>Root diameter; for an internal gear its inside (tip) diameter.</summary>
    <Browsable(False)> Public ReadOnly Property dblMinorDiameter As Double
        Get
            Select Case External_Internal_Rack
                Case ExternalInternalRack.Internal
                    ' The internal tip lies inside the pitch circle; topping moves it back
                    ' outward.
                    Return dblPitchDiameter - 2 * dblAddendum + 2 * m_dblToppingAdjustment
                Case ExternalInternalRack.Rack
                    Return 0
                Case Else
                    Return dblPitchDiameter - 2 * dblDedendum
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Diameter where the active profile ends at the tip: the tip round of radius r takes
    ''' r(1 − sin φt) off the radius.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property dblMajorDiameterForLineOfAction As Double
        Get
            ' Example: r = 0.01 at φt = 20°: 2 × 0.01 × (1 − 0.342) = 0.0132 off the diameter.
            Dim dblLoss As Double = 2 * m_dblToothTipRadius * (1 - Sin(dblPressureAngle * PI / 180))
            ' For an internal gear the tip is the minor diameter, and the loss moves the active
            ' limit outward.
            If External_Internal_Rack = ExternalInternalRack.Internal Then Return dblMinorDiameter + dblLoss
            Return dblMajorDiameter - dblLoss
        End Get
    End Property

    ''' <summary>Root fillet radius; a length set here holds under Free_Form.</summary>
    <Browsable(False)> Public Property dblFilletRadius As Double
        Get
            If m_dblFreeFilletRadius > 0 And Gear_Standard = Standards.Free_Form Then Return m_dblFreeFilletRadius
            ' dblFilletCoef scales with the normal pitch the same way the addendum does.
            Return dblFilletCoef / m_dblNormalPitch * Inch
        End Get
        Set(value As Double)
            m_dblFreeFilletRadius = value
        End Set
    End Property

    <Browsable(False)> Public Property dblToothTipRadius As Double
        Get
            Return m_dblToothTipRadius
        End Get
        Set(value As Double)
            If value >= 0 Then m_dblToothTipRadius = value
        End Set
    End Property

    ''' <summary>
    ''' True involute form diameter of a generated gear: where the straight flank of the
    ''' generating rack (dedendum less its tip round) ends, never below the base circle.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property dblFormDiameter As Double
        Get
            ' Racks have no form diameter here, and a rack's diameters are all 0.
            If External_Internal_Rack = ExternalInternalRack.Rack Then Return 0
            Dim dblPhi As Double = dblPressureAngle * PI / 180
            Dim dblRb As Double = dblBaseDiameter / 2
            If External_Internal_Rack = ExternalInternalRack.Internal Then
                ' For an internal gear the form diameter is taken from the root diameter less
                ' twice the fillet rounding loss; the rack geometry below is not used.
                Return dblMajorDiameter - 2 * dblFilletRadius * (1 - Sin(dblNormalPressureAngle * PI / 180))
            End If
            ' Depth below the pitch line at which the generating rack's straight flank stops: the
            ' dedendum less the fillet's rise r(1 − sin φn).
            Dim dblH As Double = dblDedendum - dblFilletRadius * (1 - Sin(dblNormalPressureAngle * PI / 180))
            ' Distance along the line of action from the base-circle tangent point to where that
            ' flank end meets the profile: r sin φ − h / sin φ.
            Dim dblL As Double = dblPitchDiameter / 2 * Sin(dblPhi) - dblH / Sin(dblPhi)
            ' A non-positive length means the rack's straight flank reaches below the base circle,
            ' so the form diameter is held at the base diameter.
            If dblL <= 0 Then Return dblBaseDiameter
            ' Example: d = 2, φ = 20°, rb = 0.9397, hf = 0.125, rf = 0.03. Then h = 0.1053, L =
            ' 0.342 − 0.3078 = 0.0342, and the result is 2√(0.8830 + 0.0012) = 1.881 in.
            Return 2 * Sqrt(dblRb ^ 2 + dblL ^ 2)
        End Get
    End Property

    <Browsable(False)> Public Property dblPitchDepthRack As Double
        Get
            ' Unset or non-positive gives three whole depths, so it follows changes of pitch and
            ' standard.
            If m_dblPitchDepthRack <= 0 Then Return 3 * dblWholeDepth
            Return m_dblPitchDepthRack
        End Get
        Set(value As Double)
            m_dblPitchDepthRack = value
        End Set
    End Property

    <Browsable(False)> Public Property dblBlankODInternal As Double
        Get
            ' Unset gives the major diameter plus 4/Pn, 0.4 in for Pn = 10.
            If m_dblBlankODInternal <= 0 Then Return dblMajorDiameter + 4 / m_dblNormalPitch * Inch
            Return m_dblBlankODInternal
        End Get
        Set(value As Double)
            m_dblBlankODInternal = value
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property dblLeadLength As Double
        Get
            ' Spur gears report no lead; dblLead is read only for helical ones.
            If Not isHelical Then Return 0
            Return dblLead
        End Get
    End Property
#End Region

#Region "Tooth thickness and backlash"
    ''' <summary>Backlash taken off this gear's transverse circular tooth thickness.</summary>
    <Browsable(False)> Public Property dblBacklash As Double
        Get
            Return m_dblBacklash
        End Get
        Set(value As Double)
            ' Negative backlash is refused, so the dblToothThickness setter cannot raise thickness
            ' above nominal.
            If value >= 0 Then m_dblBacklash = value
        End Set
    End Property

    ''' <summary>Backlash as arc minutes on the pitch circle.</summary>
    <Browsable(False)> Public ReadOnly Property dblBacklashArcMin As Double
        Get
            ' Guards the division; a 0 pitch diameter reads as 0 arc minutes.
            If dblPitchDiameter = 0 Then Return 0
            ' Example: 0.004 in on d = 2 in: 0.004 rad × 57.296 × 60 = 13.75 arc minutes.
            Return m_dblBacklash / (dblPitchDiameter / 2) * 180 / PI * 60
        End Get
    End Property

    ''' <summary>Nominal transverse tooth thickness, (π/2 + 2x tan φn) / Pt, without backlash.</summary>
    <Browsable(False)> Public ReadOnly Property dblToothThicknessNominal As Double
        Get
            Dim dblX As Double = m_dblAddModCoef
            ' As for the addendum, an internal gear's modification acts inward and thins the
            ' tooth.
            If External_Internal_Rack = ExternalInternalRack.Internal Then dblX = -dblX
            ' Example: x = 0, Pt = 10 gives 0.15708 in. With x = 0.2 at φn = 20°, 2 × 0.2 × 0.364
            ' adds 0.1456, giving 0.17164 in.
            Return (PI / 2 + 2 * dblX * Tan(dblNormalPressureAngle * PI / 180)) / dblDiametralPitch * Inch
        End Get
    End Property

    ''' <summary>Transverse circular tooth thickness at the pitch circle, less the backlash.</summary>
    <Browsable(False)> Public Property dblToothThickness As Double
        Get
            Return dblToothThicknessNominal - m_dblBacklash
        End Get
        Set(value As Double)
            ' Stored as backlash. A value above nominal gives a negative difference, which
            ' dblBacklash refuses, so the backlash stays as it was.
            dblBacklash = dblToothThicknessNominal - value
        End Set
    End Property

    <Browsable(False)> Public Property dblToothThicknessMinimum As Double
        Get
            ' Only the negative sentinel makes the minimum derived; a stored 0 or positive value
            ' is returned unchanged.
            If m_dblToothThicknessMinimum < 0 Then
                ' The DIN tolerance is in µm: /1000 gives mm, /25.4 gives inches, ×Inch gives
                ' component units. 50 µm is 0.00197 in.
                If Gear_Standard = Standards.DIN_867 Then Return dblToothThickness - intDINToothThicknessTolerance / 1000 / 25.4 * Inch
                ' With no AGMA class the tolerance is read from this minimum, so an unset one is the thickness itself.
                If intAGMA_Class = 0 Then Return dblToothThickness
                ' dblToothThicknessTolerance comes from the AGMA class and is subtracted from the
                ' backlash-reduced thickness.
                Return dblToothThickness - dblToothThicknessTolerance
            End If
            Return m_dblToothThicknessMinimum
        End Get
        Set(value As Double)
            ' Storing a negative value returns the property to its derived mode.
            m_dblToothThicknessMinimum = value
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property dblSpaceWidth As Double
        Get
            ' Example: 0.31416 − 0.15708 = 0.15708 in with no backlash. Backlash moves length from
            ' tooth to space.
            Return dblCirclePitch - dblToothThickness
        End Get
    End Property

    ''' <summary>DIN 3967 upper tooth thickness allowance in µm for the allowance series.</summary>
    <Browsable(False)> Public ReadOnly Property intDINUpperToothThicknessAllowance As Integer
        Get
            ' Or evaluates both sides; the result is 0 unless DIN 867 is chosen and a series is
            ' set.
            If Gear_Standard <> Standards.DIN_867 Or m_enmDINAllowance = DINAllowanceSeries.none Then Return 0
            ' DIN 3967 Table 2: upper allowance Ase ≈ −k·d^0.4 µm with k rising from h to a.
            Dim dblK() As Double = {0, 14, 11, 8.5, 6.5, 5, 3.8, 2.8, 2.1, 1.4, 0.8, 0}
            ' The table is indexed by the series' enum value; its first and last entries give 0.
            ' Max keeps the diameter at least 1 mm. For k = 5 and d = 100 mm: 5 × 6.31 = 31.5,
            ' rounded to 32.
            Return CInt(Round(dblK(m_enmDINAllowance) * Max(dblPitchDiameterMM, 1) ^ 0.4))
        End Get
    End Property

    <Browsable(False)> Public Property intDINGearToothQuality As Integer
        Get
            ' The enum is exposed as its Integer value, and the setter converts back without range
            ' checks.
            Return m_enmDINQuality
        End Get
        Set(value As Integer)
            m_enmDINQuality = value
        End Set
    End Property

    <Browsable(False)> Public Property strDINToleranceSeries As String
        Get
            ' Nothing reads as "none", matching the field's default.
            If m_strDINToleranceSeries Is Nothing Then Return "none"
            Return m_strDINToleranceSeries
        End Get
        Set(value As String)
            m_strDINToleranceSeries = value
        End Set
    End Property
#End Region

#Region "Inspection"
    ''' <summary>Pin or ball diameter: AGMA 1.728/Pn external, 1.44/Pn internal, unless set.</summary>
    <Browsable(False)> Public Property dblPinDiameter As Double
        Get
            ' A set value above 0 wins; 0 or negative gives the default. Pn = 10 gives 0.1728 in
            ' external, 0.144 in internal.
            If m_dblPinDiameter > 0 Then Return m_dblPinDiameter
            If External_Internal_Rack = ExternalInternalRack.Internal Then Return 1.44 / m_dblNormalPitch * Inch
            Return 1.728 / m_dblNormalPitch * Inch
        End Get
        Set(value As Double)
            m_dblPinDiameter = value
        End Set
    End Property

    ''' <summary>
    ''' Measurement over (external) or between (internal) two pins for a transverse tooth
    ''' thickness s: inv φ = s/d + inv φt ± dw/(d cos β cos φn) − π/N, M = d cos φt / cos φ ± dw, with
    ''' cos(90°/N) for an odd count.
    ''' </summary>
    Public Function MeasurementOverPins(ByVal dblThickness As Double) As Double
        Dim d As Double = dblPitchDiameter
        ' A 0 pitch diameter would divide by zero below, so it yields 0.
        If d = 0 Then Return 0
        Dim dw As Double = dblPinDiameter
        Dim dblPhiT As Double = dblPressureAngle * PI / 180
        Dim dblInv As Double
        If External_Internal_Rack = ExternalInternalRack.Internal Then
            ' An internal gear is measured in the space: it uses the space width, subtracts the
            ' pin term, and drops the −π/N term.
            dblInv = (dblCirclePitch - dblThickness) / d + Formulas.INV(dblPhiT) - dw / (d * dblHelicalFactor * Cos(dblNormalPressureAngle * PI / 180))
        Else
            ' Example: s = 0.15708, d = 2, φt = 20°, dw = 0.1728, spur. Then 0.07854 + 0.014904 +
            ' 0.09195 − 0.15708 gives an involute of 0.02832.
            dblInv = dblThickness / d + Formulas.INV(dblPhiT) + dw / (d * dblHelicalFactor * Cos(dblNormalPressureAngle * PI / 180)) - PI / intNumberOfTeeth
        End If
        ' The pressure angle at the pin centre. For the example above it is about 24.3°.
        Dim dblPhi As Double = ArcInvolute(dblInv)
        ' Pin centres lie on the circle of diameter db / cos φ. The example gives 1.8794 / 0.911 =
        ' 2.063.
        Dim dblM As Double = dblBaseDiameter / Cos(dblPhi)
        ' With an odd count the pins are not diametrically opposite, so the centre distance is
        ' projected. N = 21 multiplies by cos 4.29° = 0.9972.
        If intNumberOfTeeth Mod 2 = 1 Then dblM *= Cos(PI / 2 / intNumberOfTeeth)
        If External_Internal_Rack = ExternalInternalRack.Internal Then Return dblM - dw
        ' The example then measures 2.063 + 0.1728 = 2.236 in over the pins.
        Return dblM + dw
    End Function

    ''' <summary>Angle whose involute is dblInv, by Newton iteration.</summary>
    Public Shared Function ArcInvolute(ByVal dblInv As Double) As Double
        ' For small angles inv a ≈ a³/3, so the start is near the cube root of 3·inv. Negative
        ' inputs are clamped to 0 for the start only.
        Dim a As Double = Atan(Pow(3 * Max(dblInv, 0), 1 / 3))
        For i As Integer = 1 To 30
            Dim f As Double = Tan(a) - a - dblInv
            ' Newton step: the derivative of tan a − a is tan²a.
            a -= f / (Tan(a) ^ 2)
            ' The residual is that of the step just taken. The loop ends once it is below 1e-12,
            ' or after 30 steps.
            If Abs(f) < 0.000000000001 Then Exit For
        Next
        Return a
    End Function

    <Browsable(False)> Public ReadOnly Property dblMeasurementOverPins As Double
        Get
            ' Uses the backlash-reduced thickness, so more backlash gives a smaller reading over
            ' pins on an external gear.
            Return MeasurementOverPins(dblToothThickness)
        End Get
    End Property

    ''' <summary>Number of teeth spanned: k = N'·φn/180 + 0.5 with N' = N inv φt / inv φn.</summary>
    <Browsable(False)> Public ReadOnly Property intSpanTeeth As Integer
        Get
            Dim dblPhiN As Double = dblNormalPressureAngle * PI / 180
            ' For a spur gear the two involutes are equal and N' = N. A helix raises N' by the
            ' ratio of the transverse involute to the normal one.
            Dim dblZ As Double = intNumberOfTeeth * Formulas.INV(dblPressureAngle * PI / 180) / Formulas.INV(dblPhiN)
            ' Example: N = 20, φn = 20°, x = 0: 20 × 0.349 / π + 0.5 = 2.72, rounded to 3. At
            ' least one tooth is always spanned.
            Return Max(1, CInt(Round(dblZ * dblPhiN / PI + 0.5 + m_dblAddModCoef * 2 * Tan(dblPhiN) / PI)))
        End Get
    End Property

    ''' <summary>Base tangent length W = m cos φn [(k − ½)π + N inv φt + 2x tan φn] less the backlash.</summary>
    Public Function SpanMeasurement(ByVal dblThickness As Double) As Double
        Dim dblPhiN As Double = dblNormalPressureAngle * PI / 180
        ' The normal module in component units: Pn = 10 gives 0.1 in.
        Dim dblM As Double = Inch / m_dblNormalPitch
        ' Example: N = 20, Pn = 10, φ = 20°, k = 3, x = 0: 0.1 × 0.9397 × (7.854 + 0.298) = 0.7660
        ' in.
        Dim dblW As Double = dblM * Cos(dblPhiN) * ((intSpanTeeth - 0.5) * PI + intNumberOfTeeth * Formulas.INV(dblPressureAngle * PI / 180) + 2 * m_dblAddModCoef * Tan(dblPhiN))
        ' Thinning below nominal shortens W by Δs · cos β · cos φn. The given thickness is
        ' transverse, which is why cos β appears.
        Return dblW - (dblToothThicknessNominal - dblThickness) * dblHelicalFactor * Cos(dblPhiN)
    End Function

    ''' <summary>Chordal thickness (normal) on the virtual gear: d_v sin(s_n / d_v).</summary>
    <Browsable(False)> Public ReadOnly Property dblChordalToothThickness As Double
        Get
            ' Diameter of the virtual spur gear, d / cos²β. A 0 diameter falls back to the plain
            ' normal thickness.
            Dim dv As Double = dblPitchDiameter / dblHelicalFactor ^ 2
            If dv = 0 Then Return dblToothThickness * dblHelicalFactor
            ' Example: s = 0.15708, d = 2, spur: 2 × sin(0.07854) = 0.15692 in.
            Return dv * Sin(dblToothThickness * dblHelicalFactor / dv)
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblChordalToothHeight As Double
        Get
            Dim dv As Double = dblPitchDiameter / dblHelicalFactor ^ 2
            If dv = 0 Then Return dblAddendum
            ' The chordal addendum adds the arc's rise. The example above gives 0.1 + 1 × (1 − cos
            ' 0.07854) = 0.10308 in.
            Return dblAddendum + dv / 2 * (1 - Cos(dblToothThickness * dblHelicalFactor / dv))
        End Get
    End Property
#End Region

#Region "Sizing factors (AGMA 2001)"
    <Browsable(False)> Public Property intLoadingType As Integer
        Get
            ' Shares m_intLoadingType with LoadingType, so both views always agree.
            Return m_intLoadingType
        End Get
        Set(value As Integer)
            m_intLoadingType = value
        End Set
    End Property

    <Category("s Sizing"), Description("Loading type used by the tooth strength sizing.")>
    Public Property LoadingType As LoadingType
        Get
            ' The same field seen as the LoadingType enum; the conversion is implicit.
            Return m_intLoadingType
        End Get
        Set(value As LoadingType)
            m_intLoadingType = value
        End Set
    End Property

    Private Property Sizing(i As Integer) As Double
        Get
            ' A missing or short array is replaced as a whole by the defaults, dropping any values
            ' it held. The setter makes the same check before writing.
            If m_dblSizing Is Nothing OrElse m_dblSizing.Length < 12 Then m_dblSizing = New Double() {1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 2300, 100000}
            Return m_dblSizing(i)
        End Get
        Set(value As Double)
            If m_dblSizing Is Nothing OrElse m_dblSizing.Length < 12 Then m_dblSizing = New Double() {1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 2300, 100000}
            m_dblSizing(i) = value
        End Set
    End Property
    ''' <summary>Overload factor.</summary>
    <Browsable(False)> Public Property dblKo As Double
        Get
            Return Sizing(0)
        End Get
        Set(value As Double)
            Sizing(0) = value
        End Set
    End Property
    ''' <summary>Dynamic factor.</summary>
    <Browsable(False)> Public Property dblKv As Double
        Get
            Return Sizing(1)
        End Get
        Set(value As Double)
            Sizing(1) = value
        End Set
    End Property
    ''' <summary>Size factor.</summary>
    <Browsable(False)> Public Property dblKs As Double
        Get
            Return Sizing(2)
        End Get
        Set(value As Double)
            Sizing(2) = value
        End Set
    End Property
    ''' <summary>Load distribution factor.</summary>
    <Browsable(False)> Public Property dblKm As Double
        Get
            Return Sizing(3)
        End Get
        Set(value As Double)
            Sizing(3) = value
        End Set
    End Property
    ''' <summary>Surface condition factor.</summary>
    <Browsable(False)> Public Property dblCf As Double
        Get
            Return Sizing(4)
        End Get
        Set(value As Double)
            Sizing(4) = value
        End Set
    End Property
    ''' <summary>Stress cycle life factor.</summary>
    <Browsable(False)> Public Property dblZN As Double
        Get
            Return Sizing(5)
        End Get
        Set(value As Double)
            Sizing(5) = value
        End Set
    End Property
    ''' <summary>Pitting (hardness ratio) factor.</summary>
    <Browsable(False)> Public Property dblCH As Double
        Get
            Return Sizing(6)
        End Get
        Set(value As Double)
            Sizing(6) = value
        End Set
    End Property
    ''' <summary>Pitting factor of safety.</summary>
    <Browsable(False)> Public Property dblSH As Double
        Get
            Return Sizing(7)
        End Get
        Set(value As Double)
            Sizing(7) = value
        End Set
    End Property
    ''' <summary>Temperature factor.</summary>
    <Browsable(False)> Public Property dblKT As Double
        Get
            Return Sizing(8)
        End Get
        Set(value As Double)
            Sizing(8) = value
        End Set
    End Property
    ''' <summary>Reliability factor.</summary>
    <Browsable(False)> Public Property dblKR As Double
        Get
            Return Sizing(9)
        End Get
        Set(value As Double)
            Sizing(9) = value
        End Set
    End Property
    ''' <summary>Elastic coefficient Cp = √(1 / (π((1−νp²)/Ep + (1−νg²)/Eg))), psi^½.</summary>
    <Browsable(False)> Public ReadOnly Property dblCp As Double
        Get
            ' Cp always uses the pinion and gear of DefaultGTX, so both gears report the same
            ' value.
            Dim p As Spur = DefaultGTX.objSpurGear1, g As Spur = DefaultGTX.objSpurGear2
            ' Example: steel on steel with E = 30e6 psi and ν = 0.3. Each term is 3.033e-8, the
            ' sum is 6.067e-8, and Cp = √(1 / 1.906e-7) ≈ 2291.
            Dim dblSum As Double = (1 - p.sngPoissonsRatio ^ 2) / p.sngModulusOfElasticityPSI + (1 - g.sngPoissonsRatio ^ 2) / g.sngModulusOfElasticityPSI
            ' A sum that is not positive cannot be square-rooted this way, so the stored slot is
            ' returned instead.
            If dblSum <= 0 Then Return Sizing(10)
            Return Sqrt(1 / (PI * dblSum))
        End Get
    End Property
    ''' <summary>Allowable contact stress, psi.</summary>
    <Browsable(False)> Public Property dblSac As Double
        Get
            Return Sizing(11)
        End Get
        Set(value As Double)
            Sizing(11) = value
        End Set
    End Property
#End Region

#Region "Profile modification"
    <Browsable(False)> Public Property Modification_Profile_APL_Type As ToothProfileModification
        Get
            Return m_enmAPLType
        End Get
        Set(value As ToothProfileModification)
            m_enmAPLType = value
        End Set
    End Property
    <Browsable(False)> Public Property Modification_Profile_BPL_Type As ToothProfileModification
        Get
            Return m_enmBPLType
        End Get
        Set(value As ToothProfileModification)
            m_enmBPLType = value
        End Set
    End Property
    Private Function ProfileModText(i As Integer) As String
        ' Lazy creation keeps a gear whose array is Nothing readable.
        If m_dblProfileMod Is Nothing Then m_dblProfileMod = New Double(5) {}
        ' strDecimals and LengthUnits set the decimals and unit text of the display.
        Return Format(m_dblProfileMod(i), strDecimals & LengthUnits)
    End Function
    Private Sub ProfileModSet(i As Integer, value As String)
        Dim d As Double, ok As Boolean
        ' ExtractLinearValue reports in ok whether the text parsed. Unreadable text leaves the
        ' stored amount unchanged.
        ExtractLinearValue(value, d, 5, LengthUnits, ok)
        If ok Then
            If m_dblProfileMod Is Nothing Then m_dblProfileMod = New Double(5) {}
            m_dblProfileMod(i) = d
        End If
    End Sub
    <Category("k Profile Modification"), Description("Tip relief amount (APL).")>
    Public Property Modification_Profile_APL_Amount As String
        Get
            Return ProfileModText(0)
        End Get
        Set(value As String)
            ProfileModSet(0, value)
        End Set
    End Property
    <Category("k Profile Modification"), Description("Tip relief length along the profile (APL).")>
    Public Property Modification_Profile_APL_Length As String
        Get
            Return ProfileModText(1)
        End Get
        Set(value As String)
            ProfileModSet(1, value)
        End Set
    End Property
    ''' <summary>Diameter where tip relief starts: the major diameter less twice the relief length.</summary>
    <Category("k Profile Modification"), Description("Diameter where tip relief starts.")>
    Public ReadOnly Property Modification_Profile_APL_Diameter As String
        Get
            If m_dblProfileMod Is Nothing Then m_dblProfileMod = New Double(5) {}
            ' Example: a 2.2 in major diameter and a 0.02 in relief length give 2.16 in.
            Return Format(dblMajorDiameter - 2 * m_dblProfileMod(1), strDecimals & LengthUnits)
        End Get
    End Property
    <Category("k Profile Modification"), Description("Root relief amount (BPL).")>
    Public Property Modification_Profile_BPL_Amount As String
        Get
            Return ProfileModText(2)
        End Get
        Set(value As String)
            ProfileModSet(2, value)
        End Set
    End Property
    <Category("k Profile Modification"), Description("Root relief length along the profile (BPL).")>
    Public Property Modification_Profile_BPL_Length As String
        Get
            Return ProfileModText(3)
        End Get
        Set(value As String)
            ProfileModSet(3, value)
        End Set
    End Property
    <Category("k Profile Modification"), Description("Diameter where root relief ends.")>
    Public ReadOnly Property Modification_Profile_BPL_Diameter As String
        Get
            If m_dblProfileMod Is Nothing Then m_dblProfileMod = New Double(5) {}
            ' Root relief is measured from the form diameter outward: 1.881 in plus twice a 0.02
            ' in length gives 1.921 in.
            Return Format(dblFormDiameter + 2 * m_dblProfileMod(3), strDecimals & LengthUnits)
        End Get
    End Property
#End Region

End Class
