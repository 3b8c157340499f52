Imports System.ComponentModel
Imports System.Math

''' <summary>
''' The text properties of a spur gear that the screen, the property grid and the CAD custom
''' properties show and edit. Each formats or parses one of the values in Spur.Members.vb.
''' </summary>
Partial Public Class Spur
    Inherits Materials

#Region "Helpers"
    ''' <summary>
    ''' Formats a length with the format string built from strDecimals and LengthUnits, so every
    ''' length on the grid follows the current decimal setting and unit suffix; most read-only
    ''' length properties below go through here.
    ''' </summary>
    Private Function FmtLen(ByVal dblValue As Double) As String
        Return Format(dblValue, strDecimals & LengthUnits)
    End Function

    ''' <summary>
    ''' A tolerance of exactly zero is shown as "n/a" rather than as a zero length, so callers that
    ''' return 0 for an unsupported class or an unset value (the AGMA getters,
    ''' Tooth_to_Tooth_Composite) show as not applicable.
    ''' </summary>
    Private Function FmtTol(ByVal dblValue As Double) As String
        If dblValue = 0 Then Return "n/a"
        Return Format(dblValue, strDecimals & LengthUnits)
    End Function

    ''' <summary>Parses a length typed in the current units; False when it is not a number.</summary>
    Private Function ParseLen(ByVal value As String, ByRef dblResult As Double) As Boolean
        ' blnOK starts as False, so the function returns True only when ExtractLinearValue sets
        ' it; dblResult is what the setters store, and on a False return every setter leaves its
        ' field unchanged.
        Dim blnOK As Boolean
        ExtractLinearValue(value, dblResult, 5, LengthUnits, blnOK)
        Return blnOK
    End Function

    ''' <summary>
    ''' Same pattern as ParseLen but without units, for plain numbers such as pitches, modules and
    ''' coefficients.
    ''' </summary>
    Private Function ParseNum(ByVal value As String, ByRef dblResult As Double) As Boolean
        Dim blnOK As Boolean
        ExtractSimpleValue(value, dblResult, 5, blnOK)
        Return blnOK
    End Function

    ''' <summary>
    ''' Same pattern for angles. Callers store the parsed value directly and TestRadius converts it
    ''' with PI/180, so the stored value is taken to be in degrees.
    ''' </summary>
    Private Function ParseDeg(ByVal value As String, ByRef dblResult As Double) As Boolean
        Dim blnOK As Boolean
        ExtractDegreeValue(value, dblResult, 4, blnOK)
        Return blnOK
    End Function

    ''' <summary>
    ''' Four decimals plus a degree sign, independent of the length units; for example 20 becomes
    ''' "20.0000°".
    ''' </summary>
    Private Function FmtDeg(ByVal dblValue As Double) As String
        Return Format(dblValue, "0.0000") & "°"
    End Function
#End Region

#Region "Numbers and pitch"
    ''' <summary>
    ''' The letter prefixes on Category names set the order of the groups, because the property grid
    ''' sorts categories alphabetically. The setter stores any integer as given;
    ''' dblTestMasterPitchDiameter later raises small counts to 40.
    ''' </summary>
    <Category("a Gear Data"), Description("Number of teeth.")>
    Public Property Number_of_teeth As Integer
        Get
            Return intNumberOfTeeth
        End Get
        Set(value As Integer)
            intNumberOfTeeth = value
        End Set
    End Property

    ''' <summary>
    ''' Text that does not parse, and values of zero or less, are ignored silently and the old pitch
    ''' stays. Keeping dblDiametralPitch above zero matters because dblTestMasterPitchDiameter and
    ''' TestRadius divide by it.
    ''' </summary>
    <Category("a Gear Data"), Description("Transverse diametral pitch, teeth per inch of pitch diameter.")>
    Public Property Pitch_Diametral As String
        Get
            Return Format(dblDiametralPitch, "0.0000")
        End Get
        Set(value As String)
            Dim d As Double
            If ParseNum(value, d) AndAlso d > 0 Then dblDiametralPitch = d
        End Set
    End Property

    ''' <summary>
    ''' Same guard as Pitch_Diametral: only a parsed value greater than zero replaces
    ''' dblNormalPitch.
    ''' </summary>
    <Category("a Gear Data"), Description("Normal diametral pitch.")>
    Public Property Pitch_Diametral_Normal As String
        Get
            Return Format(dblNormalPitch, "0.0000")
        End Get
        Set(value As String)
            Dim d As Double
            If ParseNum(value, d) AndAlso d > 0 Then dblNormalPitch = d
        End Set
    End Property

    ''' <summary>
    ''' Only a parsed positive module is stored; anything else leaves dblModule unchanged.
    ''' </summary>
    <Category("a Gear Data"), Description("Transverse module, mm.")>
    Public Property Modular As String
        Get
            Return Format(dblModule, "0.0000")
        End Get
        Set(value As String)
            Dim d As Double
            If ParseNum(value, d) AndAlso d > 0 Then dblModule = d
        End Set
    End Property

    ''' <summary>
    ''' dblNormalModule also feeds every ISO 1328 formula and the tooth-to-tooth composite
    ''' tolerance, so the positive-only guard keeps their Sqrt(m) terms real.
    ''' </summary>
    <Category("a Gear Data"), Description("Normal module, mm.")>
    Public Property Normal_Module As String
        Get
            Return Format(dblNormalModule, "0.0000")
        End Get
        Set(value As String)
            Dim d As Double
            If ParseNum(value, d) AndAlso d > 0 Then dblNormalModule = d
        End Set
    End Property

    ''' <summary>
    ''' Unlike the pitch setters, any parsed angle is accepted, including zero or negative values.
    ''' </summary>
    <Category("a Gear Data"), Description("Transverse pressure angle.")>
    Public Property Pressure_Angle As String
        Get
            Return FmtDeg(dblPressureAngle)
        End Get
        Set(value As String)
            Dim d As Double
            If ParseDeg(value, d) Then dblPressureAngle = d
        End Set
    End Property

    <Category("a Gear Data"), Description("Normal pressure angle.")>
    Public Property Pressure_Angle_Normal As String
        Get
            Return FmtDeg(dblNormalPressureAngle)
        End Get
        Set(value As String)
            Dim d As Double
            If ParseDeg(value, d) Then dblNormalPressureAngle = d
        End Set
    End Property

    ''' <summary>
    ''' Any parsed angle is stored; there is no positive check, so 0 is accepted.
    ''' </summary>
    <Category("c Helical"), Description("Helix angle at the pitch diameter; 0 for a spur gear.")>
    Public Property Helix_Angle As String
        Get
            Return FmtDeg(dblHelicalAngle)
        End Get
        Set(value As String)
            Dim d As Double
            If ParseDeg(value, d) Then dblHelicalAngle = d
        End Set
    End Property

    ''' <summary>
    ''' Shows "n/a" whenever isHelical is False, so a stored dblLead is hidden for a gear that is
    ''' not helical.
    ''' </summary>
    <Category("c Helical"), Description("Lead of the helix, π d / tan β.")>
    Public ReadOnly Property Lead As String
        Get
            If Not isHelical Then Return "n/a"
            Return FmtLen(dblLead)
        End Get
    End Property

    ''' <summary>
    ''' Stored in the current length units; Total_Helix_Deviation_ISO converts it to millimetres
    ''' with /Inch*25.4.
    ''' </summary>
    <Category("a Gear Data"), Description("Face width.")>
    Public Property Face_Width As String
        Get
            Return FmtLen(dblFaceWidth)
        End Get
        Set(value As String)
            Dim d As Double
            If ParseLen(value, d) Then dblFaceWidth = d
        End Set
    End Property

    ''' <summary>
    ''' Read-only here. Space_Width_Maximum and TestRadius subtract thicknesses from this value, so
    ''' it must be in the same units as the thickness fields.
    ''' </summary>
    <Category("a Gear Data"), Description("Transverse circular pitch.")>
    Public ReadOnly Property Circular_Pitch As String
        Get
            Return FmtLen(dblCirclePitch)
        End Get
    End Property

    ''' <summary>
    ''' Any parsed number is stored, including zero and negatives, for this and the other rack
    ''' coefficients below.
    ''' </summary>
    <Category("b Custom Coefficients"), Description("Addendum coefficient of the basic rack.")>
    Public Property Coefficient_Addendum As String
        Get
            Return Format(dblAddendumCoef, "0.0000")
        End Get
        Set(value As String)
            Dim d As Double
            If ParseNum(value, d) Then dblAddendumCoef = d
        End Set
    End Property

    <Category("b Custom Coefficients"), Description("Clearance coefficient of the basic rack.")>
    Public Property Coefficient_Clearance As String
        Get
            Return Format(dblClearanceCoef, "0.0000")
        End Get
        Set(value As String)
            Dim d As Double
            If ParseNum(value, d) Then dblClearanceCoef = d
        End Set
    End Property

    ''' <summary>
    ''' Stored as a bare coefficient; Fillet_Radius shows a separately held radius rather than one
    ''' computed here.
    ''' </summary>
    <Category("b Custom Coefficients"), Description("Fillet radius coefficient (radius × Pn).")>
    Public Property Coefficient_Fillet As String
        Get
            Return Format(dblFilletCoef, "0.0000")
        End Get
        Set(value As String)
            Dim d As Double
            If ParseNum(value, d) Then dblFilletCoef = d
        End Set
    End Property

    ''' <summary>
    ''' The format "0.###" drops trailing zeros, so 7 displays as "7" and 2.5 as "2.5". Only
    ''' positive values are stored.
    ''' </summary>
    <Category("b Custom Coefficients"), Description("Depth pitch P2 of a Fellows stub tooth P1/P2.")>
    Public Property Fellows_Stub_Denominator As String
        Get
            Return Format(dblFellowsStubDenominator, "0.###")
        End Get
        Set(value As String)
            Dim d As Double
            If ParseNum(value, d) AndAlso d > 0 Then dblFellowsStubDenominator = d
        End Set
    End Property
#End Region

#Region "Diameters and depths"
    ''' <summary>
    ''' This and the other dimension getters below only format values already held in fields;
    ''' nothing is recalculated on read.
    ''' </summary>
    <Category("d Dimensions"), Description("Pitch (reference) diameter.")>
    Public ReadOnly Property Diameter_Pitch As String
        Get
            Return FmtLen(dblPitchDiameter)
        End Get
    End Property

    <Category("d Dimensions"), Description("Pitch diameter in the normal plane.")>
    Public ReadOnly Property Diameter_Pitch_Normal As String
        Get
            Return FmtLen(dblNormalPitchDiameter)
        End Get
    End Property

    <Category("d Dimensions"), Description("Base circle diameter.")>
    Public ReadOnly Property Diameter_Base As String
        Get
            Return FmtLen(dblBaseDiameter)
        End Get
    End Property

    ''' <summary>
    ''' For an internal gear the same field holds the root diameter, as the description notes, so
    ''' the label does not change with gear type.
    ''' </summary>
    <Category("d Dimensions"), Description("Outside diameter (root diameter for an internal gear).")>
    Public ReadOnly Property Diameter_Major As String
        Get
            Return FmtLen(dblMajorDiameter)
        End Get
    End Property

    <Category("d Dimensions"), Description("Root diameter (inside diameter for an internal gear).")>
    Public ReadOnly Property Diameter_Minor As String
        Get
            Return FmtLen(dblMinorDiameter)
        End Get
    End Property

    <Category("d Dimensions"), Description("True involute form diameter.")>
    Public ReadOnly Property Diameter_True_Involute_Form As String
        Get
            Return FmtLen(dblFormDiameter)
        End Get
    End Property

    <Category("d Dimensions"), Description("Addendum.")>
    Public ReadOnly Property Addendum As String
        Get
            Return FmtLen(dblAddendum)
        End Get
    End Property

    <Category("d Dimensions"), Description("Dedendum.")>
    Public ReadOnly Property Dedendum As String
        Get
            Return FmtLen(dblDedendum)
        End Get
    End Property

    <Category("d Dimensions"), Description("Whole depth of the tooth.")>
    Public ReadOnly Property Whole_Depth As String
        Get
            Return FmtLen(dblWholeDepth)
        End Get
    End Property

    <Category("d Dimensions"), Description("Addendum modification x·m.")>
    Public ReadOnly Property Addendum_Modification As String
        Get
            Return FmtLen(dblAddendumModification)
        End Get
    End Property

    ''' <summary>
    ''' Editing the coefficient changes only dblAddModCoef; the Addendum_Modification length above
    ''' shows its own field and is not recomputed by this setter.
    ''' </summary>
    <Category("d Dimensions"), Description("Addendum modification coefficient x.")>
    Public Property Addendum_Modification_Coefficient As String
        Get
            Return Format(dblAddModCoef, "0.0000")
        End Get
        Set(value As String)
            Dim d As Double
            If ParseNum(value, d) Then dblAddModCoef = d
        End Set
    End Property

    <Category("d Dimensions"), Description("Root fillet radius.")>
    Public ReadOnly Property Fillet_Radius As String
        Get
            Return FmtLen(dblFilletRadius)
        End Get
    End Property

    <Category("d Dimensions"), Description("Radius rounding the tooth tip.")>
    Public Property Tooth_Tip_Radius As String
        Get
            Return FmtLen(dblToothTipRadius)
        End Get
        Set(value As String)
            Dim d As Double
            If ParseLen(value, d) Then dblToothTipRadius = d
        End Set
    End Property

    ''' <summary>
    ''' Any parsed length is stored, zero included.
    ''' </summary>
    <Category("d Dimensions"), Description("Amount the outside radius is turned down.")>
    Public Property Topping_Adjustment As String
        Get
            Return FmtLen(dblToppingAdjustment)
        End Get
        Set(value As String)
            Dim d As Double
            If ParseLen(value, d) Then dblToppingAdjustment = d
        End Set
    End Property

    <Category("d Dimensions"), Description("Hob protuberance.")>
    Public Property Hob_Protuberance As String
        Get
            Return FmtLen(dblHobProtuberance)
        End Get
        Set(value As String)
            Dim d As Double
            If ParseLen(value, d) Then dblHobProtuberance = d
        End Set
    End Property

    ''' <summary>
    ''' The getter hides the value unless the gear is internal, but the setter stores it for any
    ''' type, so a value typed while the gear is external reappears once it is switched to internal.
    ''' </summary>
    <Category("d Dimensions"), Description("Outside diameter of the blank of an internal gear.")>
    Public Property Blank_OD_of_Internal_Gear As String
        Get
            If External_Internal_Rack <> ExternalInternalRack.Internal Then Return "n/a"
            Return FmtLen(dblBlankODInternal)
        End Get
        Set(value As String)
            Dim d As Double
            If ParseLen(value, d) Then dblBlankODInternal = d
        End Set
    End Property

    <Category("d Dimensions"), Description("Depth of a rack from its pitch line to its back.")>
    Public Property Pitch_Depth_of_Rack As String
        Get
            Return FmtLen(dblPitchDepthRack)
        End Get
        Set(value As String)
            Dim d As Double
            If ParseLen(value, d) Then dblPitchDepthRack = d
        End Set
    End Property

    ''' <summary>
    ''' Indexed by the pinion flag, it reads the operating pitch diameter of that member from
    ''' objAPSpurGear2. It returns "n/a" when that diameter does not exceed the base diameter (Acos
    ''' would be undefined or zero) or when the base diameter is zero. The roll angle in radians is
    ''' tan(acos(db/d)), converted to degrees. Example: db = 1.87939, d = 2 gives acos 0.93969 =
    ''' 20°, tan 20° = 0.36397 rad, shown as "20.8540°".
    ''' </summary>
    <Category("d Dimensions"), Description("Roll angle of the involute at the operating pitch diameter.")>
    Public ReadOnly Property Roll_Angle_at_Operating_Diameter(ByVal blnPinion As Boolean) As String
        Get
            Dim dblD As Double = objAPSpurGear2.dblPitchDiameterOperating(blnPinion)
            If dblD <= dblBaseDiameter Or dblBaseDiameter = 0 Then Return "n/a"
            Return FmtDeg(Tan(Acos(dblBaseDiameter / dblD)) * 180 / PI)
        End Get
    End Property
#End Region

#Region "Tooth thickness"
    ''' <summary>
    ''' A typed thickness replaces the stored value directly; the inspection values below (span,
    ''' pins, test radius) read this field.
    ''' </summary>
    <Category("e Tooth Thickness"), Description("Transverse circular tooth thickness at the pitch diameter, less backlash.")>
    Public Property Tooth_Thickness As String
        Get
            Return FmtLen(dblToothThickness)
        End Get
        Set(value As String)
            Dim d As Double
            If ParseLen(value, d) Then dblToothThickness = d
        End Set
    End Property

    ''' <summary>
    ''' Derived on each read by scaling the transverse thickness with dblHelicalFactor, the same
    ''' factor Space_Width_Normal uses.
    ''' </summary>
    <Category("e Tooth Thickness"), Description("Normal circular tooth thickness.")>
    Public ReadOnly Property Tooth_Thickness_Normal As String
        Get
            Return FmtLen(dblToothThickness * dblHelicalFactor)
        End Get
    End Property

    ''' <summary>
    ''' The minimum thickness drives the "Minimum" inspection values, Space_Width_Maximum and
    ''' Test_Radius_Min.
    ''' </summary>
    <Category("e Tooth Thickness"), Description("Minimum tooth thickness.")>
    Public Property Tooth_Thickness_Minimum As String
        Get
            Return FmtLen(dblToothThicknessMinimum)
        End Get
        Set(value As String)
            Dim d As Double
            If ParseLen(value, d) Then dblToothThicknessMinimum = d
        End Set
    End Property

    <Category("e Tooth Thickness"), Description("Backlash taken from this gear's tooth thickness.")>
    Public Property Backlash As String
        Get
            Return FmtLen(dblBacklash)
        End Get
        Set(value As String)
            Dim d As Double
            If ParseLen(value, d) Then dblBacklash = d
        End Set
    End Property

    <Category("e Tooth Thickness"), Description("Transverse space width at the pitch diameter.")>
    Public ReadOnly Property Space_Width As String
        Get
            Return FmtLen(dblSpaceWidth)
        End Get
    End Property

    ''' <summary>
    ''' A thinner tooth leaves a wider space, so the maximum space is the circular pitch minus the
    ''' minimum thickness. Example: p = 0.3142, minimum thickness 0.1540 gives 0.1602.
    ''' </summary>
    <Category("e Tooth Thickness"), Description("Space width at the minimum tooth thickness.")>
    Public ReadOnly Property Space_Width_Maximum As String
        Get
            Return FmtLen(dblCirclePitch - dblToothThicknessMinimum)
        End Get
    End Property

    <Category("e Tooth Thickness"), Description("Normal space width.")>
    Public ReadOnly Property Space_Width_Normal As String
        Get
            Return FmtLen(dblSpaceWidth * dblHelicalFactor)
        End Get
    End Property

    <Category("e Tooth Thickness"), Description("Chordal tooth thickness (normal plane).")>
    Public ReadOnly Property Chordal_Tooth_Thickness As String
        Get
            Return FmtLen(dblChordalToothThickness)
        End Get
    End Property

    <Category("e Tooth Thickness"), Description("Chordal addendum, tip to the chord.")>
    Public ReadOnly Property Chordal_Tooth_Height As String
        Get
            Return FmtLen(dblChordalToothHeight)
        End Get
    End Property

    ''' <summary>
    ''' Shows the pitch diameter, the same value as Diameter_Pitch, because the chordal values are
    ''' referred to that circle.
    ''' </summary>
    <Category("e Tooth Thickness"), Description("Diameter on which the chordal values are measured.")>
    Public ReadOnly Property Chordal_Tooth_Reference_Circle As String
        Get
            Return FmtLen(dblPitchDiameter)
        End Get
    End Property

    <Category("e Tooth Thickness"), Description("Tooth thickness tolerance.")>
    Public ReadOnly Property Tolerance_Tooth_Thickness As String
        Get
            Return FmtLen(dblToothThicknessTolerance)
        End Get
    End Property

    ''' <summary>
    ''' Applies only when Gear_Standard is DIN_867; otherwise "n/a". The stored integer is shown
    ''' with a leading minus and the um suffix, so 45 becomes "-45" followed by um.
    ''' </summary>
    <Category("j Tolerances DIN"), Description("DIN 3967 upper tooth thickness allowance.")>
    Public ReadOnly Property Upper_Tooth_Thickness_Allowance As String
        Get
            If Gear_Standard <> Standards.DIN_867 Then Return "n/a"
            Return "-" & intDINUpperToothThicknessAllowance.ToString & um
        End Get
    End Property

    ''' <summary>
    ''' Enum-typed, so the property grid offers its members as a drop-down.
    ''' </summary>
    <Category("j Tolerances DIN"), Description("DIN 3967 tooth thickness allowance series.")>
    Public Property Series_Allowance As DINAllowanceSeries
        Get
            Return m_enmDINAllowance
        End Get
        Set(value As DINAllowanceSeries)
            m_enmDINAllowance = value
        End Set
    End Property

    ''' <summary>
    ''' Free text, stored as given without any parsing or range check.
    ''' </summary>
    <Category("j Tolerances DIN"), Description("DIN 3967 tooth thickness tolerance series 21 to 30, or none.")>
    Public Property Series_Tolerance As String
        Get
            Return strDINToleranceSeries
        End Get
        Set(value As String)
            strDINToleranceSeries = value
        End Set
    End Property

    <Category("j Tolerances DIN"), Description("DIN 3962 gear tooth quality.")>
    Public Property Gear_Tooth_Quality As DIN
        Get
            Return m_enmDINQuality
        End Get
        Set(value As DIN)
            m_enmDINQuality = value
        End Set
    End Property
#End Region

#Region "Inspection"
    ''' <summary>
    ''' Any parsed length is stored. The pin measurements below are values in fields or computed by
    ''' MeasurementOverPins, not by this setter.
    ''' </summary>
    <Category("h Inspection"), Description("Pin (or ball) diameter for measurement over pins.")>
    Public Property Pin_Diameter As String
        Get
            Return FmtLen(dblPinDiameter)
        End Get
        Set(value As String)
            Dim d As Double
            If ParseLen(value, d) Then dblPinDiameter = d
        End Set
    End Property

    ''' <summary>
    ''' Racks get "n/a"; external and internal gears both show dblMeasurementOverPins, which is over
    ''' pins for one and between pins for the other.
    ''' </summary>
    <Category("h Inspection"), Description("Measurement over (external) or between (internal) pins.")>
    Public ReadOnly Property Measurement_Over_Under_Pin As String
        Get
            If External_Internal_Rack = ExternalInternalRack.Rack Then Return "n/a"
            Return FmtLen(dblMeasurementOverPins)
        End Get
    End Property

    ''' <summary>
    ''' Unlike the stored maximum, the minimum is computed on each read by calling
    ''' MeasurementOverPins with the minimum thickness.
    ''' </summary>
    <Category("h Inspection"), Description("Measurement over pins at the minimum tooth thickness.")>
    Public ReadOnly Property Measurement_Over_Under_Pin_Minimum As String
        Get
            If External_Internal_Rack = ExternalInternalRack.Rack Then Return "n/a"
            Return FmtLen(MeasurementOverPins(dblToothThicknessMinimum))
        End Get
    End Property

    ''' <summary>
    ''' Only external gears show a span; internal gears and racks return "n/a". Computed on read
    ''' from the current thickness.
    ''' </summary>
    <Category("h Inspection"), Description("Span (base tangent) measurement.")>
    Public ReadOnly Property Span_Measurement As String
        Get
            If External_Internal_Rack <> ExternalInternalRack.External Then Return "n/a"
            Return FmtLen(SpanMeasurement(dblToothThickness))
        End Get
    End Property

    <Category("h Inspection"), Description("Span measurement at the minimum tooth thickness.")>
    Public ReadOnly Property Span_Measurement_Minimum As String
        Get
            If External_Internal_Rack <> ExternalInternalRack.External Then Return "n/a"
            Return FmtLen(SpanMeasurement(dblToothThicknessMinimum))
        End Get
    End Property

    <Category("h Inspection"), Description("Number of teeth the span measurement is taken over.")>
    Public ReadOnly Property Span_Measurement_Teeth_to_Gage_Over As String
        Get
            If External_Internal_Rack <> ExternalInternalRack.External Then Return "n/a"
            ' The tooth count held in intSpanTeeth is shown as is; it is not changed by the span
            ' getters.
            Return intSpanTeeth.ToString
        End Get
    End Property

    ''' <summary>Master gear for double flank testing: same pitch, at least as many teeth.</summary>
    <Browsable(False)> Public ReadOnly Property dblTestMasterPitchDiameter As Double
        Get
            ' Uses at least 40 teeth at the same diametral pitch, then scales by Inch. Example: 24
            ' teeth at P = 10 gives 40/10 = 4 before scaling, and 60 teeth gives 6.
            Return Max(intNumberOfTeeth, 40) / dblDiametralPitch * Inch
        End Get
    End Property

    <Category("h Inspection"), Description("Pitch diameter of the test master gear.")>
    Public ReadOnly Property Test_Master_Gear_Pitch_Diameter As String
        Get
            Return FmtLen(dblTestMasterPitchDiameter)
        End Get
    End Property

    ''' <summary>
    ''' Test radius at thickness s: the radius at which a zero-backlash master (standard tooth) meshes,
    ''' by the tight-mesh centre distance inv φw = inv φ + (s + s_m − p) / (d + d_m).
    ''' </summary>
    Private Function TestRadius(ByVal dblThickness As Double) As Double
        ' Returns 0 for a zero pitch diameter to avoid dividing by d + dm.
        Dim dm As Double = dblTestMasterPitchDiameter
        Dim d As Double = dblPitchDiameter
        If d = 0 Then Return 0
        ' The master's standard tooth thickness is half the circular pitch, π/(2P), scaled by Inch
        ' to match the other lengths.
        Dim sm As Double = PI / 2 / dblDiametralPitch * Inch
        Dim dblPhi As Double = dblPressureAngle * PI / 180
        ' With zero backlash, s + sm equals p, so inv φw = inv φ, φw = φ, and the centre distance
        ' is (d + dm)/2, which makes the test radius exactly d/2. A thinner tooth makes the
        ' correction negative and φw smaller. That raises cos φw and lowers the centre distance,
        ' so the test radius falls below d/2.
        Dim dblInvW As Double = Formulas.INV(dblPhi) + (dblThickness + sm - dblCirclePitch) / (d + dm)
        Dim dblC As Double = (d + dm) / 2 * Cos(dblPhi) / Cos(ArcInvolute(dblInvW))
        ' Subtracting the master's pitch radius from the tight-mesh centre distance leaves the
        ' radius measured on this gear.
        Return dblC - dm / 2
    End Function

    <Category("h Inspection"), Description("Test radius at the maximum tooth thickness.")>
    Public ReadOnly Property Test_Radius_Max As String
        Get
            If External_Internal_Rack <> ExternalInternalRack.External Then Return "n/a"
            ' Maximum uses the nominal thickness and minimum uses dblToothThicknessMinimum; both
            ' are "n/a" unless the gear is external.
            Return FmtLen(TestRadius(dblToothThickness))
        End Get
    End Property

    <Category("h Inspection"), Description("Test radius at the minimum tooth thickness.")>
    Public ReadOnly Property Test_Radius_Min As String
        Get
            If External_Internal_Rack <> ExternalInternalRack.External Then Return "n/a"
            Return FmtLen(TestRadius(dblToothThicknessMinimum))
        End Get
    End Property
#End Region

#Region "AGMA tolerances"
    <Category("j Tolerances AGMA"), Description("Maximum radial runout.")>
    Public ReadOnly Property Radial_Runout As String
        Get
            ' Each stored AGMA value is divided by 10000 before display. A stored 0 stays 0, which
            ' FmtTol shows as "n/a".
            Return FmtTol(dblMaxRunout / 10000)
        End Get
    End Property

    <Category("j Tolerances AGMA"), Description("Pitch variation.")>
    Public ReadOnly Property Pitch_Variation As String
        Get
            Return FmtTol(dblPitchVariation / 10000)
        End Get
    End Property

    <Category("j Tolerances AGMA"), Description("Profile tolerance.")>
    Public ReadOnly Property Profile As String
        Get
            Return FmtTol(dblProfileTolerance / 10000)
        End Get
    End Property

    <Category("j Tolerances AGMA"), Description("Tooth alignment tolerance.")>
    Public ReadOnly Property Tooth_Alignment As String
        Get
            Return FmtTol(dblToothAlignmentTolerance / 10000)
        End Get
    End Property

    <Category("j Tolerances AGMA"), Description("Total composite tolerance.")>
    Public ReadOnly Property Total_Composite As String
        Get
            Return FmtTol(dblTotalCompositeTolerance / 10000)
        End Get
    End Property

    ''' <summary>
    ''' Tooth-to-tooth composite tolerance, from ISO 1328-2 f''i = 2.96 m + 0.01 √d + 0.8 µm at
    ''' grade 5, ×√2 per grade, with ISO grade 17 − AGMA Q.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property dblToothToToothCompositeTolerance As Double
        Get
            ' Only AGMA classes 3 through 15 get a value; others return 0, which
            ' Tooth_to_Tooth_Composite shows as "n/a".
            If intAGMA_Class < 3 Or intAGMA_Class > 15 Then Return 0
            ' The exponent counts √2 steps from ISO grade 5 to ISO grade 17 − Q. Example: Q10 is
            ' grade 7, so the factor is √2² = 2. With m = 2 and d = 100 mm: 5.92 + 0.1 + 0.8 =
            ' 6.82 µm, doubled to 13.64 µm.
            Dim dblUm As Double = (2.96 * dblNormalModule + 0.01 * Sqrt(dblPitchDiameterMM) + 0.8) * Sqrt(2) ^ (17 - intAGMA_Class - 5)
            ' Micrometres go to millimetres, then to inches (/25.4), then are scaled by Inch.
            ' Unlike the other AGMA getters, there is no further division by 10000.
            Return dblUm / 1000 / 25.4 * Inch
        End Get
    End Property

    <Category("j Tolerances AGMA"), Description("Tooth-to-tooth composite tolerance.")>
    Public ReadOnly Property Tooth_to_Tooth_Composite As String
        Get
            Return FmtTol(dblToothToToothCompositeTolerance)
        End Get
    End Property
#End Region

#Region "ISO 1328"
    ''' <summary>
    ''' The enum's underlying integer is used as the grade number by ISOValue.
    ''' </summary>
    <Category("j Tolerances ISO 1328"), Description("ISO 1328 accuracy grade.")>
    Public Property Accuracy_Grade_ISO As ISO1328
        Get
            Return m_enmISOGrade
        End Get
        Set(value As ISO1328)
            m_enmISOGrade = value
        End Set
    End Property

    ''' <summary>
    ''' Only parsed values of 2 or more are stored. CInt uses banker's rounding, so "2.5" stores 2
    ''' and "3.5" stores 4.
    ''' </summary>
    <Category("j Tolerances ISO 1328"), Description("Number of successive pitches k for Fpk.")>
    Public Property Number_of_Successive_Pitches As String
        Get
            Return m_intSuccessivePitches.ToString
        End Get
        Set(value As String)
            Dim d As Double
            If ParseNum(value, d) AndAlso d >= 2 Then m_intSuccessivePitches = CInt(d)
        End Set
    End Property

    ''' <summary>ISO 1328 value at grade 5 (µm) scaled by √2 per grade step, in length units.</summary>
    Private Function ISOValue(ByVal dblGrade5um As Double) As String
        ' Scales the grade-5 micrometre value by √2 for each grade step above or below 5, then
        ' passes it through Formulas.RoundingAGMA2015 with "um". Example: 6.0 µm at grade 7
        ' becomes 12.0 µm.
        Dim dblUm As Double = Formulas.RoundingAGMA2015(dblGrade5um * Sqrt(2) ^ (CInt(m_enmISOGrade) - 5), "um")
        ' When Inch is not 1, the rounded micrometres are shown with one decimal and the um
        ' suffix. Otherwise they are converted to inches (/25400), so 12.0 µm shows as about
        ' 0.000472in at the current decimals.
        If Inch <> 1 Then Return Format(dblUm, "0.0") & um
        Return Format(dblUm / 25400, strDecimals & "0in")
    End Function

    <Category("j Tolerances ISO 1328"), Description("Reference diameter, mm.")>
    Public ReadOnly Property Reference_Diameter_ISO As String
        Get
            ' Always in millimetres with three decimals, whatever the display units, because the
            ' ISO formulas take d in mm.
            Return Format(dblPitchDiameterMM, "0.000") & "mm"
        End Get
    End Property

    <Category("j Tolerances ISO 1328"), Description("fpt = 0.3(m + 0.4√d) + 4")>
    Public ReadOnly Property Single_Pitch_Deviation_ISO As String
        Get
            ' Example: m = 2 and d = 100 mm give 0.3 × (2 + 4) + 4 = 5.8 µm at grade 5, before
            ' grade scaling.
            Return ISOValue(0.3 * (dblNormalModule + 0.4 * Sqrt(dblPitchDiameterMM)) + 4)
        End Get
    End Property

    <Category("j Tolerances ISO 1328"), Description("Fp = 0.3m + 1.25√d + 7")>
    Public ReadOnly Property Cumulative_Pitch_Deviation_ISO As String
        Get
            Return ISOValue(0.3 * dblNormalModule + 1.25 * Sqrt(dblPitchDiameterMM) + 7)
        End Get
    End Property

    <Category("j Tolerances ISO 1328"), Description("Fα = 3.2√m + 0.22√d + 0.7")>
    Public ReadOnly Property Total_Profile_Deviation_ISO As String
        Get
            Return ISOValue(3.2 * Sqrt(dblNormalModule) + 0.22 * Sqrt(dblPitchDiameterMM) + 0.7)
        End Get
    End Property

    <Category("j Tolerances ISO 1328"), Description("Fβ = 0.1√d + 0.63√b + 4.2")>
    Public ReadOnly Property Total_Helix_Deviation_ISO As String
        Get
            ' Face width is converted from the current units to millimetres; with Inch = 1, a 1 in
            ' face becomes 25.4 mm.
            Return ISOValue(0.1 * Sqrt(dblPitchDiameterMM) + 0.63 * Sqrt(dblFaceWidth / Inch * 25.4) + 4.2)
        End Get
    End Property

    <Category("j Tolerances ISO 1328"), Description("Fr = 0.8 Fp")>
    Public ReadOnly Property Runout_Tolerance_ISO As String
        Get
            ' Repeats the Fp expression times 0.8 instead of reading
            ' Cumulative_Pitch_Deviation_ISO, so the rounding is applied to 0.8 Fp as a whole.
            Return ISOValue(0.8 * (0.3 * dblNormalModule + 1.25 * Sqrt(dblPitchDiameterMM) + 7))
        End Get
    End Property

    <Category("j Tolerances ISO 1328"), Description("f''i = 2.96m + 0.01√d + 0.8")>
    Public ReadOnly Property Tooth_to_Tooth_Radial_Composite_Deviation_ISO As String
        Get
            Return ISOValue(2.96 * dblNormalModule + 0.01 * Sqrt(dblPitchDiameterMM) + 0.8)
        End Get
    End Property

    <Category("j Tolerances ISO 1328"), Description("F''i = Fr + f''i")>
    Public ReadOnly Property Total_Radial_Composite_Deviation_ISO As String
        Get
            ' Fr and f''i are summed before grade scaling and rounding, so the result is rounded
            ' once, not the sum of two separately rounded values.
            Return ISOValue(0.8 * (0.3 * dblNormalModule + 1.25 * Sqrt(dblPitchDiameterMM) + 7) + 2.96 * dblNormalModule + 0.01 * Sqrt(dblPitchDiameterMM) + 0.8)
        End Get
    End Property
#End Region

#Region "Crowning and pattern"
    <Category("f Crowning"), Description("Drop of the crown at each end of the face.")>
    Public Property Crowning_Drop As String
        Get
            Return FmtLen(dblCrowningDrop)
        End Get
        Set(value As String)
            Dim d As Double
            If ParseLen(value, d) Then dblCrowningDrop = d
        End Set
    End Property

    <Category("f Crowning"), Description("Radius of the crown.")>
    Public Property Crowning_Radius As String
        Get
            Return FmtLen(dblCrowningRadius)
        End Get
        Set(value As String)
            Dim d As Double
            If ParseLen(value, d) Then dblCrowningRadius = d
        End Set
    End Property

    ''' <summary>
    ''' The value is stored as given without clamping to the range in the description.
    ''' </summary>
    <Category("f Crowning"), Description("Number of loft sketches across the face, 5 to 21.")>
    Public Property Crowning_Sketches As Short
        Get
            Return intNumOfSketches
        End Get
        Set(value As Short)
            intNumOfSketches = value
        End Set
    End Property

    <Category("b Part Modeling"), Description("Teeth cut in CAD: all, the first 10, or none.")>
    Public Property Teeth_To_Pattern As TeethToPattern
        Get
            ' Enum-typed, so the grid offers the pattern choices as a drop-down; the value is only
            ' stored here.
            Return m_TeethToPattern
        End Get
        Set(value As TeethToPattern)
            m_TeethToPattern = value
        End Set
    End Property
#End Region

End Class
