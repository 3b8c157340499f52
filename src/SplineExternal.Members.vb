Imports System.ComponentModel
Imports GearTrax.OrderedPropertyGrid

''' <summary>
''' The external spline's diameters, tolerance selections, DIN deviations, displayed texts and
''' go/no-go gage data. Lengths are in part units (Inch = 1 for inches, 25.4 for mm).
''' </summary>
Partial Public Class SplineExternal

    ''' <summary>
    ''' Holds the annotation object that the Annotation property exposes; it is created with the
    ''' instance, so the getter returns an object until a caller assigns Nothing.
    ''' </summary>
    Private m_Annotation As New AnnotationSplineExternal
    ''' <summary>
    ''' The default Class_5 is not No_Class, so HasClass is true for ANSI, SAE and other non-DIN,
    ''' non-JIS standards until the user picks No_Class. With that default the diameter limits are
    ''' computed rather than read from the entered fields.
    ''' </summary>
    Private m_ToleranceClass As enumTolerance_Class = enumTolerance_Class.Class_5
    ''' <summary>
    ''' The default Class_5 makes HasClass true under JIS B 1603, so JIS diameters start out
    ''' computed.
    ''' </summary>
    Private m_ToleranceClassJIS As enumTolerance_ClassJIS = enumTolerance_ClassJIS.Class_5
    ''' <summary>
    ''' The default H_h also reaches intClassFitANSI once the JIS fit setter runs. In the
    ''' designation, "H_" is stripped, so it shows as the letter h.
    ''' </summary>
    Private m_FitClassJIS As enmSplineFitClassJIS = enmSplineFitClassJIS.H_h
    ''' <summary>
    ''' The default position h is not No_Class, so DIN 5480 and 5482 limits are computed from the
    ''' start. DINFundamentalDeviation gives 0 for h.
    ''' </summary>
    Private m_Deviation As enmTolerance_Position = enmTolerance_Position.h
    Private m_Manufacturing As ManufacturingMethod = ManufacturingMethod.Hobbing
    ''' <summary>
    ''' Any value other than NotGo_Sector_Ring_Gage, this default included, makes
    ''' colEntitiesReliefGoNoGo build a full relief ring instead of two sectors.
    ''' </summary>
    Private m_GoNoGo As CADCreatingGoNoGo = CADCreatingGoNoGo.NotCreatingGoNoGo

    Public Sub New(ByVal Name As String)
        MyBase.New(Name)
        ' ReDim gives m_dblStream 11 slots, indexes 0 to 10, so index 1 used by ScaleLengths is
        ' always in range after construction.
        ReDim m_dblStream(10)
    End Sub

    ''' <summary>
    ''' Rescales only the entered lengths held in these fields. The listed fields and slot 1 of
    ''' m_dblStream are multiplied; the other slots of m_dblStream are left untouched. A factor of
    ''' 25.4 turns 0.0785 in into 1.9939 mm.
    ''' </summary>
    Protected Overrides Sub ScaleLengths(ByVal dblFactor As Double)
        m_dblAddendum *= dblFactor
        m_dblMinActualToothThickness *= dblFactor
        m_dblMaxActualToothThickness *= dblFactor
        m_dblMinEffectiveToothThickness *= dblFactor
        m_dblMaxEffectiveToothThickness *= dblFactor
        m_dblStream(1) *= dblFactor
    End Sub

#Region "Selections"
    <Browsable(False)> Public Property Annotation() As AnnotationSplineExternal
        Get
            Return m_Annotation
        End Get
        Set(ByVal value As AnnotationSplineExternal)
            m_Annotation = value
        End Set
    End Property

    <Category("c Tolerances"), PropertyOrder(1), Description("ANSI tolerance class; No_Class keeps the entered limits.")>
    Public Property Tolerance_Class() As enumTolerance_Class
        Get
            Return m_ToleranceClass
        End Get
        Set(ByVal value As enumTolerance_Class)
            ' The chosen class is stored even when it is No_Class. It drives HasClass and the
            ' designation.
            m_ToleranceClass = value
            ' intClassANSI is only overwritten by a real class. After No_Class it keeps the last
            ' real class, which dblTotalSplineTolerance and dblEffectiveVariation still read.
            If value <> enumTolerance_Class.No_Class Then intClassANSI = value
            ' Flags the spline for recalculation so dependent values and the model are rebuilt.
            Recalculate = True
        End Set
    End Property

    <Category("c Tolerances"), PropertyOrder(2), Description("JIS tolerance class; No_Class keeps the entered limits.")>
    Public Property Tolerance_Class_JIS() As enumTolerance_ClassJIS
        Get
            Return m_ToleranceClassJIS
        End Get
        Set(ByVal value As enumTolerance_ClassJIS)
            m_ToleranceClassJIS = value
            ' As with the ANSI class, No_Class leaves intClassToleranceJIS at the last real JIS
            ' class, which dblEffectiveVariation reads under JIS.
            If value <> enumTolerance_ClassJIS.No_Class Then intClassToleranceJIS = value
            Recalculate = True
        End Set
    End Property

    <Category("c Tolerances"), PropertyOrder(3), Description("Fit class: h has no tooth thickness allowance, f, e and d take more off.")>
    Public Property Spline_Fit_Class() As enmSplineFitClass
        Get
            Return intClassFitANSI
        End Get
        Set(ByVal value As enmSplineFitClass)
            ' intClassFitANSI is the fit that dblMinEffectiveClearance passes to
            ' GetToothThicknessReductionModule, so the fit sets the clearance and through it the
            ' minimum minor diameter.
            intClassFitANSI = value
        End Set
    End Property

    <Category("c Tolerances"), PropertyOrder(4), Description("JIS fit class.")>
    Public Property Spline_Fit_Class_JIS() As enmSplineFitClassJIS
        Get
            Return m_FitClassJIS
        End Get
        Set(ByVal value As enmSplineFitClassJIS)
            m_FitClassJIS = value
            ' The JIS fit is also written into intClassFitANSI by its underlying enum value. The
            ' clearance calculation therefore uses whichever fit setter ran last.
            intClassFitANSI = value
        End Set
    End Property

    <Category("c Tolerances"), PropertyOrder(5), Description("DIN tooth thickness deviation (tolerance position).")>
    Public Property Deviation() As enmTolerance_Position
        Get
            Return m_Deviation
        End Get
        Set(ByVal value As enmTolerance_Position)
            ' The position's name, such as h or f, is passed as text to DINFundamentalDeviation by
            ' dblDINAse. No_Class here switches DIN diameters back to the entered values through
            ' HasClass.
            m_Deviation = value
            Recalculate = True
        End Set
    End Property

    <Category("c Tolerances"), PropertyOrder(6), Description("DIN manufacturing method.")>
    Public Property Manufacturing_Method_DIN() As ManufacturingMethod
        Get
            Return m_Manufacturing
        End Get
        Set(ByVal value As ManufacturingMethod)
            m_Manufacturing = value
        End Set
    End Property

    <Category("b Part Modeling"), PropertyOrder(30), Description("Builds the spline or one of its go/no-go ring gages.")>
    Public Property Spline_Gages_EXT() As CADCreatingGoNoGo
        Get
            Return m_GoNoGo
        End Get
        Set(ByVal value As CADCreatingGoNoGo)
            ' The chosen gage decides the relief sketch in colEntitiesReliefGoNoGo.
            m_GoNoGo = value
            Recalculate = True
        End Set
    End Property
#End Region

#Region "Basic values"
    <Browsable(False)> Public ReadOnly Property dblNormalPitch() As Double
        Get
            ' The diametral pitch serves as the normal pitch;
            ' dblMeasurementOverPinsNotGoSectorRing passes it in that role.
            Return dblDiametralPitch
        End Get
    End Property

    <Browsable(False)> Public Overrides ReadOnly Property dblAddendumModification() As Double
        Get
            ' The coefficient times the module gives the shift in mm, and Inch / 25.4 turns mm
            ' into part units. For example, x = 0.2 and m = 2 give 0.4 mm, which is 0.01575 in an
            ' inch part or 0.4 in a mm part.
            Return dblAddModCoef * dblModule * Inch / 25.4
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblDedendum() As Double
        Get
            ' Half the radial gap between the pitch circle and the modelled minor diameter. It
            ' therefore follows the maximum, minimum or mean minor diameter picked in the options.
            Return (dblPitchDiameter - dblMinorDiameter) / 2
        End Get
    End Property

    ''' <summary>Nominal outside diameter (mm) of the DIN 5482 designation, e.g. 17 of "A 17x14".</summary>
    <Browsable(False)> Public ReadOnly Property dblDIN_5482_Designation1() As Double
        Get
            ' Math.Round uses round-half-to-even by default, so 16.5 gives 16. For example, m =
            ' 1.25 and z = 12 give 1.25 × 13.1 = 16.375, rounded to 16.
            Return Math.Round(dblModule * (intNumberOfTeeth + 1.1))
        End Get
    End Property

    ''' <summary>Pin of the go/no-go gages: the spline's own measuring pin.</summary>
    <Browsable(False)> Public Overrides ReadOnly Property dblPinDiameterGoNoGo() As Double
        Get
            ' The gages use the same pin as the spline's own over-pin measurement, whether it was
            ' entered or chosen automatically.
            Return dblPinDiameter
        End Get
    End Property

    ''' <summary>Minimum effective clearance c_v (the fit allowance es) in part units.</summary>
    <Browsable(False)> Public ReadOnly Property dblMinEffectiveClearance() As Double
        Get
            ' The pitch diameter is converted to mm for the lookup. The reduction returned is
            ' treated as mm and converted back to part units.
            Return GetToothThicknessReductionModule(dblPitchDiameter * 25.4 / Inch, intClassFitANSI) * Inch / 25.4
        End Get
    End Property

    ''' <summary>Total tooth thickness tolerance T + lambda of the ANSI class in part units.</summary>
    <Browsable(False)> Public ReadOnly Property dblTotalSplineTolerance() As Double
        Get
            ' The table value is multiplied by 0.001, treating it as microns. A value of 50 gives
            ' 0.05 mm, which is 0.00197 in for an inch part.
            Return dblTotalToleranceModule(intClassANSI) * 0.001 * Inch / 25.4
        End Get
    End Property

    ''' <summary>Machining tolerance T of the class in part units (actual thickness range less lambda).</summary>
    Public Function GetMachineAllowance(ByVal intClass As Int32, ByVal dblP As Double, ByVal intN As Int32, ByVal dblPA As Double) As Double
        Return dblMachineToleranceANSI(intClass)
    End Function

    ''' <summary>Effective variation lambda in part units.</summary>
    <Browsable(False)> Public ReadOnly Property dblEffectiveVariation() As Double
        Get
            ' Under JIS the variation comes from the JIS class; every other standard uses the ANSI
            ' class. Both look-ups return mm, which is then converted to part units.
            If Standard = InternationalStandard.JIS_B_1603 Then Return EffectiveVariationMM(intClassToleranceJIS) * Inch / 25.4
            Return EffectiveVariationMM(intClassANSI) * Inch / 25.4
        End Get
    End Property

    Public Overrides ReadOnly Property dblMBD() As Double
        Get
            ' The thickness removed from the basic tooth at the maximum actual limit. For example,
            ' a basic 0.0785 with a maximum actual 0.0770 gives 0.0015.
            Return dblBasicToothThickness - dblMaxActualToothThickness
        End Get
    End Property
#End Region

#Region "DIN deviations"
    ''' <summary>Total DIN tolerance T_G in mm from the grade digit of Tolerance_Grade (e.g. 8 of "8f").</summary>
    Public Overrides ReadOnly Property dblDINTG() As Double
        Get
            ' The result is in mm, not part units. The pitch diameter m·z and the module go in as
            ' mm, and only the digits of Tolerance_Grade are used.
            Return DINTotalTolerance(Tolerance_Grade, dblModule * intNumberOfTeeth, dblModule)
        End Get
    End Property

    ''' <summary>Upper deviation of the effective tooth thickness (the fundamental deviation of the position) in part units.</summary>
    <Browsable(False)> Public ReadOnly Property dblDINAse() As Double
        Get
            ' The tolerance position's name selects the deviation formula, evaluated at the pitch
            ' diameter m·z in mm. The result in mm is converted to part units, so this value is
            ' already scaled, unlike dblDINTG.
            Return DINFundamentalDeviation(Deviation.ToString, dblModule * intNumberOfTeeth) * Inch / 25.4
        End Get
    End Property

    ''' <summary>Upper deviation of the actual tooth thickness: Ase less the effective part of T_G.</summary>
    <Browsable(False)> Public ReadOnly Property dblDinAseE() As Double
        Get
            ' 40 % of T_G is the share taken off for the effective deviation. For example, Ase =
            ' -0.020 mm and T_G = 0.050 mm give -0.020 - 0.020 = -0.040 mm in a mm part.
            Return dblDINAse - 0.4 * dblDINTG * Inch / 25.4
        End Get
    End Property

    ''' <summary>Lower deviation of the actual tooth thickness: Ase less T_G.</summary>
    <Browsable(False)> Public ReadOnly Property dblDinAsi() As Double
        Get
            ' With the same numbers, Asi = -0.020 - 0.050 = -0.070 mm, so the actual range spans
            ' the full T_G below Ase.
            Return dblDINAse - dblDINTG * Inch / 25.4
        End Get
    End Property

    <Category("c Tolerances"), PropertyOrder(10), Description("Effective upper deviation As in microns.")>
    Public ReadOnly Property As_um() As String
        Get
            ' Dividing by Inch gives inches in either unit system, and 25400 turns inches into
            ' microns. A mm part with Ase = -0.02278 shows "-23".
            Return Format(dblDINAse / Inch * 25400, "0")
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property As_() As String
        Get
            Return Format(dblDINAse, strDecimals) & LengthUnits
        End Get
    End Property
#End Region

#Region "Diameters"
    ''' <summary>Maximum major (outside) diameter from the standard, or the entered value without a class.</summary>
    <Browsable(False)> Public Overrides Property dblMajorDiameterMax() As Double
        Get
            ' Without a class the entered limit is returned unchanged.
            If Not HasClass() Then Return m_dblMajorDiameterMax
            Dim fExtMaj, fExtMin, fIntMaj, fIntMin As Double
            ' The factors hold the module multiples for the major and minor diameters of both
            ' members. Only the external major factor is used here.
            GetDiameterFactors(fExtMaj, fExtMin, fIntMaj, fIntMin)
            Select Case Standard
                Case InternationalStandard.SAE
                    m_dblMajorDiameterMax = dblDiameterNominalSAE
                Case InternationalStandard.DIN_5480
                    ' DIN 5480 tip diameter m(z + 2x + 0.9). For example, m = 2, z = 16 and x = 0
                    ' give 33.8 mm.
                    m_dblMajorDiameterMax = dblModule * (intNumberOfTeeth + 2 * dblAddModCoef + 0.9) * Inch / 25.4
                Case InternationalStandard.DIN_5482
                    ' DIN 5482 uses the rounded nominal diameter of the designation as the maximum
                    ' major diameter.
                    m_dblMajorDiameterMax = dblDIN_5482_Designation1 * Inch / 25.4
                Case Else
                    ' The factor form m(z + fExtMaj + 2x) is used for ANSI, JIS and any other
                    ' standard.
                    m_dblMajorDiameterMax = dblModule * (intNumberOfTeeth + fExtMaj + 2 * dblAddModCoef) * Inch / 25.4
            End Select
            ' The computed limit is also stored in the field. A later switch to No_Class therefore
            ' keeps this value as the entered one instead of an older entry.
            Return m_dblMajorDiameterMax
        End Get
        Set(ByVal value As Double)
            m_dblMajorDiameterMax = value
        End Set
    End Property

    ''' <summary>Major diameter less its h11 tolerance (h7 for a major diameter fit).</summary>
    <Browsable(False)> Public Overrides Property dblMajorDiameterMin() As Double
        Get
            If Not HasClass() Then Return m_dblMajorDiameterMin
            Dim dblMax As Double = dblMajorDiameterMax
            ' A flat root major diameter fit gets the tighter IT7. All other root and fit types
            ' get IT11.
            Dim intIT As Int32 = If(Root_and_Fit = RootAndFit.Flat_Root_Major_Diameter_Fit, 7, 11)
            ' The IT tolerance is looked up for the diameter in mm, and the result is treated as
            ' mm. If ITTolerance returns 0.16 for 33.8 mm, the minimum is 33.64 mm.
            m_dblMajorDiameterMin = dblMax - ITTolerance(dblMax * 25.4 / Inch, intIT) * Inch / 25.4
            Return m_dblMajorDiameterMin
        End Get
        Set(ByVal value As Double)
            m_dblMajorDiameterMin = value
        End Set
    End Property

    <Browsable(False)> Public Overrides Property dblMinorDiameterMax() As Double
        Get
            If Not HasClass() Then Return m_dblMinorDiameterMax
            Dim fExtMaj, fExtMin, fIntMaj, fIntMin As Double
            GetDiameterFactors(fExtMaj, fExtMin, fIntMaj, fIntMin)
            Select Case Standard
                Case InternationalStandard.SAE
                    ' SAE derives the minor diameter from the nominal diameter by a ratio that
                    ' depends on the tooth count (see SAEMinorRatio).
                    m_dblMinorDiameterMax = dblDiameterNominalSAE * SAEMinorRatio(intNumberOfTeeth)
                Case InternationalStandard.DIN_5480, InternationalStandard.DIN_5482
                    ' Both DIN standards use m(z + 2x - 2.2). For example, m = 2, z = 16 and x = 0
                    ' give 27.6 mm.
                    m_dblMinorDiameterMax = dblModule * (intNumberOfTeeth + 2 * dblAddModCoef - 2.2) * Inch / 25.4
                Case Else
                    m_dblMinorDiameterMax = dblModule * (intNumberOfTeeth + fExtMin + 2 * dblAddModCoef) * Inch / 25.4
            End Select
            Return m_dblMinorDiameterMax
        End Get
        Set(ByVal value As Double)
            m_dblMinorDiameterMax = value
        End Set
    End Property

    ''' <summary>Minor diameter less the root tolerance 0.2 m^0.667 - 0.01 m^-0.5 (mm) and the fit allowance over tan(a).</summary>
    <Browsable(False)> Public Overrides Property dblMinorDiameterMin() As Double
        Get
            ' Without a class the entered minimum is returned; the tolerance below applies only to
            ' computed limits.
            If Not HasClass() Then Return m_dblMinorDiameterMin
            Dim m As Double = dblModule
            ' The sum is in mm. For m = 2 the root term is 0.2 × 1.588 - 0.00707 = 0.3105. A
            ' clearance of 0.02 mm at 30° adds 0.02 / 0.5774 = 0.0346, giving a total of 0.345 mm.
            Dim dblTol As Double = 0.2 * m ^ 0.667 - 0.01 / Math.Sqrt(m) + dblMinEffectiveClearance * 25.4 / Inch / Math.Tan(dblPressureAngle * Math.PI / 180)
            ' The tolerance is taken off the computed maximum, so this getter also refreshes
            ' m_dblMinorDiameterMax through that property.
            m_dblMinorDiameterMin = dblMinorDiameterMax - dblTol * Inch / 25.4
            Return m_dblMinorDiameterMin
        End Get
        Set(ByVal value As Double)
            m_dblMinorDiameterMin = value
        End Set
    End Property

    ''' <summary>Major diameter modelled in CAD, chosen by the options (maximum, minimum or mean).</summary>
    <Browsable(False)> Public ReadOnly Property dblMajorDiameter() As Double
        Get
            ' The option's enum name is matched as text by PickLimit, so a name containing Maximum
            ' or Minimum picks that limit and anything else gives the mean.
            Return PickLimit(Default1.objOptions.Component_Creation_Major_Diameter_Ext.ToString, dblMajorDiameterMax, dblMajorDiameterMin)
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblMinorDiameter() As Double
        Get
            Return PickLimit(Default1.objOptions.Component_Creation_Minor_Diameter_Ext.ToString, dblMinorDiameterMax, dblMinorDiameterMin)
        End Get
    End Property

    ''' <summary>True involute form diameter: the mate's minor diameter less twice the form clearance.</summary>
    <Browsable(False)> Public Overrides ReadOnly Property dblFormDiameter() As Double
        Get
            Dim fExtMaj, fExtMin, fIntMaj, fIntMin As Double
            GetDiameterFactors(fExtMaj, fExtMin, fIntMaj, fIntMin)
            ' For DIN the form diameter is always taken from m(z - 2 + 2x), replacing the factor
            ' table's internal minor value.
            If Standard = InternationalStandard.DIN_5480 OrElse Standard = InternationalStandard.DIN_5482 Then fIntMin = -2
            ' With m = 2, z = 16 and x = 0, the mm term is 28 mm. Twice the basic form clearance
            ' is then taken off, in part units.
            Return dblModule * (intNumberOfTeeth + fIntMin + 2 * dblAddModCoef) * Inch / 25.4 - 2 * dblFormClearanceBasic
        End Get
    End Property

    ''' <summary>True when the standard's tolerance selection computes the limits.</summary>
    Private Function HasClass() As Boolean
        ' The limits are computed only when the selection for the active standard is a real class.
        ' DIN splines look at Deviation, JIS at its own class, and every other standard at the
        ' ANSI class.
        Select Case Standard
            Case InternationalStandard.DIN_5480, InternationalStandard.DIN_5482
                Return Deviation <> enmTolerance_Position.No_Class
            Case InternationalStandard.JIS_B_1603
                Return Tolerance_Class_JIS <> enumTolerance_ClassJIS.No_Class
            Case Else
                Return Tolerance_Class <> enumTolerance_Class.No_Class
        End Select
    End Function
#End Region

#Region "Texts"
    <Category("a Spline"), PropertyOrder(5), Description("Diametral pitch (teeth per inch of pitch diameter).")>
    Public Property Pitch_Diametral() As String
        Get
            Return Format(dblDiametralPitch, "0.0000")
        End Get
        Set(ByVal value As String)
            ' Both the assignment and the Recalculate flag sit on the If line, so non-numeric text
            ' changes nothing and sets no flag.
            If IsNumeric(value) Then dblDiametralPitch = CDbl(value) : Recalculate = True
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(6), Description("Stub pitch, twice the diametral pitch.")>
    Public ReadOnly Property Pitch_Diametral_Stub() As String
        Get
            Return Format(dblStubPitch, "0.0000")
        End Get
    End Property

    <Category("a Spline"), PropertyOrder(7), Description("Module in mm.")>
    Public Property Modular() As String
        Get
            Return Format(dblModule, "0.0000")
        End Get
        Set(ByVal value As String)
            ' A module in mm becomes a diametral pitch of 25.4 / m, so m = 2 stores 12.7. Zero,
            ' negative or non-numeric text is ignored.
            If IsNumeric(value) AndAlso CDbl(value) > 0 Then dblDiametralPitch = 25.4 / CDbl(value) : Recalculate = True
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(8), Description("Circular pitch.")>
    Public Property Pitch_Circular() As String
        Get
            Return Format(dblCirclePitch, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            Dim tmp As Double, blnValid As Boolean
            ' The text is parsed as a length with units; blnValid reports whether it could be
            ' read. Only a positive, valid value is stored.
            Default1.ExtractLinearValue(value, tmp, 4, LengthUnits, blnValid)
            If blnValid AndAlso tmp > 0 Then dblCirclePitch = tmp : Recalculate = True
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(9), Description("Number of teeth.")>
    Public Property Number_of_teeth() As Int16
        Get
            ' Narrows the tooth count to Int16 for the grid; the setter widens it back.
            Return CShort(intNumberOfTeeth)
        End Get
        Set(ByVal value As Int16)
            intNumberOfTeeth = value
            Recalculate = True
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(10), Description("Pitch diameter.")>
    Public Property Diameter_Pitch() As String
        Get
            Return Format(dblPitchDiameter, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            Dim tmp As Double, blnValid As Boolean
            Default1.ExtractLinearValue(value, tmp, 4, LengthUnits, blnValid)
            If blnValid AndAlso tmp > 0 Then dblPitchDiameter = tmp : Recalculate = True
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(11), Description("Pressure angle in degrees.")>
    Public Property Pressure_Angle() As String
        Get
            Return Format(dblPressureAngle, "0.00°")
        End Get
        Set(ByVal value As String)
            ' Accepts input with or without the degree sign, so "30°" and "30" both store 30.
            Dim s As String = value.Replace("°", "").Trim
            If IsNumeric(s) Then dblPressureAngle = CDbl(s) : Recalculate = True
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(13), Description("Base diameter.")>
    Public ReadOnly Property Diameter_Base() As String
        Get
            Return Format(dblBaseDiameter, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("a Spline"), PropertyOrder(14), Description("DIN reference diameter d_B.")>
    Public ReadOnly Property Diameter_Reference_DIN() As String
        Get
            Return Format(dblDINReferenceDiameter, "0.000") & " mm"
        End Get
    End Property

    <Category("a Spline"), PropertyOrder(20), Description("Addendum.")>
    Public ReadOnly Property Addendum() As String
        Get
            Return Format(dblAddendum, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("a Spline"), PropertyOrder(21), Description("Dedendum.")>
    Public ReadOnly Property Dedendum() As String
        Get
            Return Format(dblDedendum, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("a Spline"), PropertyOrder(23), Description("Addendum in modules.")>
    Public ReadOnly Property Coefficient_Addendum() As String
        Get
            ' The module is converted to part units before dividing. For example, an addendum of
            ' 0.05 in with m = 2.54 mm (0.1 in) shows 0.500.
            Return Format(dblAddendum / (dblModule * Inch / 25.4), "0.000")
        End Get
    End Property

    <Category("a Spline"), PropertyOrder(24), Description("Dedendum in modules.")>
    Public ReadOnly Property Coefficient_Dedendum() As String
        Get
            Return Format(dblDedendum / (dblModule * Inch / 25.4), "0.000")
        End Get
    End Property

    <Category("a Spline"), PropertyOrder(26), Description("Fillet radius in modules.")>
    Public ReadOnly Property Coefficient_Fillet() As String
        Get
            Return Format(dblFilletRadius / (dblModule * Inch / 25.4), "0.000")
        End Get
    End Property

    <Category("a Spline"), PropertyOrder(27), Description("Form clearance.")>
    Public ReadOnly Property Form_Clearance() As String
        Get
            Return Format(dblFormClearance, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("c Tolerances"), PropertyOrder(20), Description("Minimum effective clearance.")>
    Public ReadOnly Property Clearance_Effective_Minimum() As String
        Get
            Return Format(dblMinEffectiveClearance, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("c Tolerances"), PropertyOrder(21), Description("Basic tooth thickness.")>
    Public ReadOnly Property Tooth_Thickness_Basic() As String
        Get
            Return Format(dblBasicToothThickness, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("c Tolerances"), PropertyOrder(22), Description("Maximum actual tooth thickness.")>
    Public Property Tooth_Thickness_Actual_Maximum() As String
        Get
            Return Format(dblMaxActualToothThickness, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            ' SetLinear parses the text into this field, one of the lengths that ScaleLengths
            ' rescales.
            SetLinear(value, m_dblMaxActualToothThickness)
        End Set
    End Property

    <Category("c Tolerances"), PropertyOrder(23), Description("Minimum actual tooth thickness.")>
    Public Property Tooth_Thickness_Actual_Minimum() As String
        Get
            Return Format(dblMinActualToothThickness, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            SetLinear(value, m_dblMinActualToothThickness)
        End Set
    End Property

    <Category("c Tolerances"), PropertyOrder(24), Description("Maximum effective tooth thickness.")>
    Public Property Tooth_Thickness_Effective_Maximum() As String
        Get
            Return Format(dblMaxEffectiveToothThickness, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            SetLinear(value, m_dblMaxEffectiveToothThickness)
        End Set
    End Property

    <Category("c Tolerances"), PropertyOrder(25), Description("Minimum effective tooth thickness.")>
    Public Property Tooth_Thickness_Effective_Minimum() As String
        Get
            Return Format(dblMinEffectiveToothThickness, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            SetLinear(value, m_dblMinEffectiveToothThickness)
        End Set
    End Property

    ''' <summary>Designation as the standard writes it, e.g. "EXT 24T 20/40P 30° FLAT ROOT SIDE FIT 5" or "W 35x2x16x8f".</summary>
    <Category("a Spline"), PropertyOrder(0), Description("Designation of the spline.")>
    Public ReadOnly Property Designation() As String
        Get
            Select Case Standard
                Case InternationalStandard.DIN_5480
                    ' DIN 5480 form: reference diameter x module x teeth x the grade text. For
                    ' example, d_B 35, m 2, z 16 and grade 8f give "W 35x2x16x8f".
                    Return "W " & Format(dblDINReferenceDiameter, "0.###") & "x" & Format(dblModule, "0.###") & "x" & intNumberOfTeeth & "x" & Tolerance_Grade
                Case InternationalStandard.DIN_5482
                    ' The second figure is m·z rounded. For example, m = 1.25 and z = 12 give "A
                    ' 16x15".
                    Return "A " & Format(dblDIN_5482_Designation1, "0") & "x" & Format(dblModule * intNumberOfTeeth, "0")
                Case InternationalStandard.SAE
                    Return "SAE " & intNumberOfTeeth & " SPLINE " & Format(dblDiameterNominalSAE, strDecimals) & LengthUnits
                Case InternationalStandard.ANSI_Module_B92_2M_1980_R1989, InternationalStandard.JIS_B_1603
                    ' Metric ANSI and JIS append class and fit. The "Class_" and "H_" prefixes are
                    ' removed, so JIS Class_5 with H_h yields "5h". Underscores in the root and
                    ' fit name become spaces in upper case, such as "FLAT ROOT MAJOR DIAMETER
                    ' FIT".
                    Return "EXT " & intNumberOfTeeth & "z x " & Format(dblModule, "0.###") & "m x " & Format(dblPressureAngle, "0.#") & "P " & Root_and_Fit.ToString.Replace("_", " ").ToUpper & " " & If(Standard = InternationalStandard.JIS_B_1603, Tolerance_Class_JIS.ToString & Spline_Fit_Class_JIS.ToString, Tolerance_Class.ToString & Spline_Fit_Class.ToString).Replace("Class_", "").Replace("H_", "")
                Case Else
                    ' Inch splines show the diametral and stub pitch with up to two decimals, so
                    ' 20 and 40 appear as "20/40P".
                    Return "EXT " & intNumberOfTeeth & "T " & Format(dblDiametralPitch, "0.##") & "/" & Format(dblStubPitch, "0.##") & "P " & Format(dblPressureAngle, "0.#") & "° " & Root_and_Fit.ToString.Replace("_", " ").ToUpper & " " & Tolerance_Class.ToString.Replace("Class_", "")
            End Select
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(450), Description("Measuring pin diameter.")>
    Public Property Pin_Diameter() As String
        Get
            Return Format(dblPinDiameter, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            Dim tmp As Double, blnValid As Boolean
            ' A valid 0 switches to the automatic pin. Any other valid value is stored and turns
            ' the automatic pin off.
            Default1.ExtractLinearValue(value, tmp, 4, LengthUnits, blnValid)
            If blnValid Then
                m_dblPinDiameter = tmp
                blnUseAutoPin = (tmp = 0)
            End If
        End Set
    End Property

    <Category("h Inspection"), PropertyOrder(452), Description("Measurement over pins at the maximum actual tooth thickness.")>
    Public ReadOnly Property Measurement_Over_Pins_Act_Max() As String
        Get
            Return Format(dblMeasurementOverPinsActMax, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(453), Description("Measurement over pins at the minimum actual tooth thickness.")>
    Public ReadOnly Property Measurement_Over_Pins_Act_Min() As String
        Get
            Return Format(dblMeasurementOverPinsActMin, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(454), Description("Measurement over pins at the maximum effective tooth thickness.")>
    Public ReadOnly Property Measurement_Over_Pins_Eff_Max() As String
        Get
            Return Format(dblMeasurementOverPinsEffMax, strDecimals) & LengthUnits
        End Get
    End Property

    ''' <summary>The no-go sector ring gage checks the minimum actual tooth thickness.</summary>
    <Browsable(False)> Public ReadOnly Property dblMeasurementOverPinsNotGoSectorRing() As Double
        Get
            ' The space width is passed as circular pitch less minimum actual thickness, and the
            ' gage pin is used. The measurement thus corresponds to the thinnest allowed tooth
            ' that the no-go gage checks.
            Return GetOverPinMeasurement(dblPressureAngle, intNumberOfTeeth, dblPitchDiameter, dblPinDiameterGoNoGo, dblCirclePitch - dblMinActualToothThickness, dblNormalPitch, dblPressureAngle, 0, dblCirclePitch, True, False, 0)
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(462), Description("NotGo sector ring measurement between pins.")>
    Public ReadOnly Property Measurement_Over_Pins_NotGo_Sector_Ring() As String
        Get
            ' Two zeros are appended to the format pattern, so this row shows two more decimals
            ' than rows formatted with strDecimals alone. For example, "0.0000" becomes
            ' "0.000000".
            Return Format(dblMeasurementOverPinsNotGoSectorRing, strDecimals & "00") & LengthUnits
        End Get
    End Property

    ''' <summary>The sector gage row of the gage panel; for the external spline it is the sector ring.</summary>
    <Browsable(False)> Public ReadOnly Property Measurement_Over_Pins_NotGo_Sector_Plug() As String
        Get
            ' Returns the same text as the ring row, so a panel reading the plug row gets the ring
            ' value.
            Return Measurement_Over_Pins_NotGo_Sector_Ring
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(463), Description("Major diameter of the gage.")>
    Public ReadOnly Property Gage_Major_Diameter() As String
        Get
            ' The gage major diameter is the maximum major diameter plus twice the basic form
            ' clearance.
            Return Format(dblMajorDiameterMax + 2 * dblFormClearanceBasic, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(455), Description("Span measurement over the teeth to gage over.")>
    Public ReadOnly Property Chordal_Measurement() As String
        Get
            Return Format(dblChordalMeasurement, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(456), Description("Number of teeth the span measurement is taken over.")>
    Public Property Chordal_Measurement_Teeth_to_Gage_Over() As Int32
        Get
            Return intNumberOfTeethtoGageOver
        End Get
        Set(ByVal value As Int32)
            intNumberOfTeethtoGageOver = value
            ' Zero turns on the automatic tooth count. A non-zero count is stored without changing
            ' blnUseAutoChordal.
            If value = 0 Then blnUseAutoChordal = True
        End Set
    End Property

    <Category("h Inspection"), PropertyOrder(457), Description("Span at the minimum actual tooth thickness.")>
    Public ReadOnly Property Chordal_Measurement_Min() As String
        Get
            ' SpanOverTeeth at the minimum actual thickness gives the lower span limit.
            Return Format(SpanOverTeeth(dblMinActualToothThickness), strDecimals) & LengthUnits
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(458), Description("Span at the maximum actual tooth thickness.")>
    Public ReadOnly Property Chordal_Measurement_Max() As String
        Get
            Return Format(SpanOverTeeth(dblMaxActualToothThickness), strDecimals) & LengthUnits
        End Get
    End Property

    ''' <summary>Base tangent length over k teeth: (k - 1) base pitches plus the base tooth thickness, cos a (s + d inv a).</summary>
    Private Function SpanOverTeeth(ByVal dblThickness As Double) As Double
        Dim a As Double = dblPressureAngle * Math.PI / 180
        ' W = cos a[(k-1)p + s + d·inv a], with a in radians. For k = 3, p = 0.15708, s = 0.0785,
        ' d = 1.2 and a = 30° (inv a = 0.05375): (0.31416 + 0.0785 + 0.0645) × 0.86603 gives
        ' 0.3959.
        Return (intNumberOfTeethtoGageOver - 1) * dblCirclePitch * Math.Cos(a) + Math.Cos(a) * (dblThickness + dblPitchDiameter * Inv(a))
    End Function
#End Region

#Region "Go/no-go gage sketches"
    ''' <summary>Revolve profile of a ring gage: a rectangle from the major diameter plus the form clearance out to the gage outside diameter A, as wide as the gage.</summary>
    <Browsable(False)> Public ReadOnly Property colRevolveEntitiesGoNoGo() As Microsoft.VisualBasic.Collection
        Get
            Dim A, B, D, R, W As Double
            ' Fills the gage outside diameter A, relief depth B and width W. D and R are not used
            ' in this profile.
            GetGageDimensionsEXT_CS8_61(A, B, D, R, W)
            ' For the metric ANSI standard the width alone is replaced by the value from the ANSI
            ' B92.2 look-up.
            If Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then GetGageDimensionsEXT_ANSI_B92_2_mm(W)
            ' The x range spans the gage width centred on zero. The y range runs from half the
            ' modelled minor diameter less the form clearance out to half of A, giving a closed
            ' profile to revolve.
            Return RectangleLines(-W / 2, W / 2, dblMinorDiameter / 2 - dblFormClearanceBasic, A / 2)
        End Get
    End Property

    ''' <summary>Relief cut of a gage: the sector gage keeps two sectors of intNumberOfTeethGoNoGoSector teeth, the composite gages get a relief ring of depth B at the bore.</summary>
    <Browsable(False)> Public ReadOnly Property colEntitiesReliefGoNoGo() As Microsoft.VisualBasic.Collection
        Get
            Dim A, B, D, R, W As Double
            GetGageDimensionsEXT_CS8_61(A, B, D, R, W)
            Dim myCollection As New Microsoft.VisualBasic.Collection
            ' The same inner radius as the revolve profile, so the relief starts at the gage bore.
            Dim rIn As Double = dblMinorDiameter / 2 - dblFormClearanceBasic
            If Spline_Gages_EXT = CADCreatingGoNoGo.NotGo_Sector_Ring_Gage Then
                ' Two opposite windows leave sectors over intNumberOfTeethGoNoGoSector teeth each.
                Dim dblHalf As Double = Math.PI * intNumberOfTeethGoNoGoSector / intNumberOfTeeth
                ' dblHalf is half the angle of the gage's sector teeth. Two windows centred at
                ' +90° and -90°, each reaching to within dblHalf of 0° and 180°, leave two sectors
                ' of 2·dblHalf each. For example, z = 24 and 3 teeth give dblHalf = 22.5°, windows
                ' from 22.5° to 157.5°, and sectors of 45°.
                For Each dblCentre As Double In New Double() {Math.PI / 2, -Math.PI / 2}
                    ' Each window runs radially from the bore to the maximum major radius plus the
                    ' relief depth B.
                    AddSector(myCollection, rIn, dblMajorDiameterMax / 2 + B, dblCentre - (Math.PI / 2 - dblHalf), dblCentre + (Math.PI / 2 - dblHalf))
                Next
            Else
                ' The full ring stops at 99.9 % of a turn, so the arc's start and end points
                ' differ; a full 2π would make them coincide.
                AddSector(myCollection, rIn, dblMajorDiameterMax / 2 + B, 0, 2 * Math.PI * 0.999)
            End If
            Return myCollection
        End Get
    End Property

    Private Shared Sub AddSector(ByVal col As Microsoft.VisualBasic.Collection, ByVal r1 As Double, ByVal r2 As Double, ByVal a1 As Double, ByVal a2 As Double)
        ' Builds one closed annular sector as four entities in order: an outer arc, an inward
        ' radial line, an inner arc back, and an outward radial line. Each entity ends where the
        ' next begins.
        Dim myLine As LineCI, myArc As ArcByCSECI
        ' A Collection is 1-based, so Item(Count) is the entity just added. Its coordinates are
        ' filled through that reference.
        col.Add(New ArcByCSECI) : myArc = col.Item(col.Count)
        myArc.Xs = r2 * Math.Cos(a1) : myArc.Ys = r2 * Math.Sin(a1) : myArc.Xe = r2 * Math.Cos(a2) : myArc.Ye = r2 * Math.Sin(a2)
        ' The outer arc runs from a1 to a2 about the origin with direction 1. The inner arc later
        ' runs back from a2 to a1 with direction -1.
        myArc.Xc = 0 : myArc.Yc = 0 : myArc.Direction = 1
        col.Add(New LineCI) : myLine = col.Item(col.Count)
        myLine.Xs = r2 * Math.Cos(a2) : myLine.Ys = r2 * Math.Sin(a2) : myLine.Xe = r1 * Math.Cos(a2) : myLine.Ye = r1 * Math.Sin(a2)
        col.Add(New ArcByCSECI) : myArc = col.Item(col.Count)
        myArc.Xs = r1 * Math.Cos(a2) : myArc.Ys = r1 * Math.Sin(a2) : myArc.Xe = r1 * Math.Cos(a1) : myArc.Ye = r1 * Math.Sin(a1)
        myArc.Xc = 0 : myArc.Yc = 0 : myArc.Direction = -1
        col.Add(New LineCI) : myLine = col.Item(col.Count)
        myLine.Xs = r1 * Math.Cos(a1) : myLine.Ys = r1 * Math.Sin(a1) : myLine.Xe = r2 * Math.Cos(a1) : myLine.Ye = r2 * Math.Sin(a1)
    End Sub

    ''' <summary>Closed rectangle of four lines from x1 to x2 and y1 to y2, the first line fixed.</summary>
    Friend Shared Function RectangleLines(ByVal x1 As Double, ByVal x2 As Double, ByVal y1 As Double, ByVal y2 As Double) As Microsoft.VisualBasic.Collection
        Dim col As New Microsoft.VisualBasic.Collection
        ' The corners in order are (x1,y1), (x2,y1), (x2,y2), (x1,y2); the Mod 4 index closes the
        ' last line back to the first corner.
        Dim xs() As Double = {x1, x2, x2, x1}, ys() As Double = {y1, y1, y2, y2}
        For i As Int32 = 0 To 3
            Dim myLine As New LineCI
            myLine.Xs = xs(i) : myLine.Ys = ys(i) : myLine.Xe = xs((i + 1) Mod 4) : myLine.Ye = ys((i + 1) Mod 4)
            myLine.Restraint(0) = If(i Mod 2 = 0, EntitiesCI.Restraints.Horizontal, EntitiesCI.Restraints.Vertical)
            col.Add(myLine)
        Next
        Return col
    End Function
#End Region

#Region "Helpers"
    ''' <summary>Picks the maximum, minimum or mean of two limits by the text of an option value.</summary>
    Friend Shared Function PickLimit(ByVal strOption As String, ByVal dblMax As Double, ByVal dblMin As Double) As Double
        ' Maximum is tested before Minimum, and the match is case-sensitive. For example, limits
        ' of 1.000 and 0.990 with any other option text give the mean, 0.995.
        If strOption.Contains("Maximum") Then Return dblMax
        If strOption.Contains("Minimum") Then Return dblMin
        Return (dblMax + dblMin) / 2
    End Function

    ''' <summary>Minor to nominal diameter ratio of SAE straight sided splines (permanent fit).</summary>
    Friend Shared Function SAEMinorRatio(ByVal intTeeth As Int32) As Double
        ' For example, a 1.000 in nominal diameter with 6 teeth gives a minor diameter of 0.850;
        ' any count other than 4 or 6 uses 0.81.
        Select Case intTeeth
            Case 4 : Return 0.75
            Case 6 : Return 0.85
            Case Else : Return 0.81
        End Select
    End Function

    ''' <summary>DIN 5480 total tolerance T_G in mm: grade factor times (i of the pitch diameter + i of the basic space width).</summary>
    Friend Shared Function DINTotalTolerance(ByVal strGrade As String, ByVal dblD As Double, ByVal dblM As Double) As Double
        ' Grade 9 is used when the grade text holds no digits.
        Dim intGrade As Int32 = 9
        ' All digits in the text are joined, so "8f" gives 8 and "10e" gives 10.
        Dim strDigits As String = New String(strGrade.Where(Function(c) Char.IsDigit(c)).ToArray)
        If strDigits <> "" Then intGrade = CInt(strDigits)
        Dim dblK As Double
        Select Case intGrade
            ' Grades up to 5 share the factor 7, and grades above 11 fall to 160.
            Case Is <= 5 : dblK = 7
            Case 6 : dblK = 10
            Case 7 : dblK = 16
            Case 8 : dblK = 25
            Case 9 : dblK = 40
            Case 10 : dblK = 64
            Case 11 : dblK = 100
            Case Else : dblK = 160
        End Select
        ' The tolerance units are taken as microns and scaled to mm. If the two units sum to 2.0,
        ' grade 8 gives 25 × 2.0 × 0.001 = 0.05 mm.
        Return dblK * (ToleranceUnit(dblD) + ToleranceUnit(Math.PI / 2 * dblM)) * 0.001
    End Function

    ''' <summary>
    ''' Fundamental deviation (mm) of a tooth thickness tolerance position, after the ISO 286 shaft
    ''' deviations for the pitch diameter D: negative for a..g, 0 for h, positive for k..v. Upper
    ''' case letters (hub spaces) take the opposite sign.
    ''' </summary>
    Friend Shared Function DINFundamentalDeviation(ByVal strPosition As String, ByVal D As Double) As Double
        Dim dblEs As Double
        ' The letter is matched in lower case. h, an empty string and any name not listed, such as
        ' No_Class, give 0.
        Select Case strPosition.ToLower
            Case "a" : dblEs = -(265 + 1.3 * D)
            Case "b" : dblEs = -(140 + 0.85 * D)
            Case "c" : dblEs = -52 * D ^ 0.2
            Case "d" : dblEs = -16 * D ^ 0.44
            Case "e" : dblEs = -11 * D ^ 0.41
            Case "f" : dblEs = -5.5 * D ^ 0.41
            Case "g" : dblEs = -2.5 * D ^ 0.34
            Case "k" : dblEs = 0.6 * D ^ (1 / 3)
            Case "m" : dblEs = 2.8 * D ^ (1 / 3)
            Case "n" : dblEs = 5 * D ^ 0.34
            Case "p" : dblEs = 5.6 * D ^ 0.41
            Case "r" : dblEs = 7 * D ^ 0.41
            Case "s" : dblEs = 8.5 * D ^ 0.41
            Case "t" : dblEs = 10 * D ^ 0.41
            Case "u" : dblEs = 12 * D ^ 0.41
            Case "v" : dblEs = 14 * D ^ 0.41
            Case Else : dblEs = 0
        End Select
        ' Only the first character's case decides the sign. For example, "f" at D = 32 gives -5.5
        ' × 32^0.41 = -22.78 µm, and "F" gives +22.78 µm.
        If strPosition.Length > 0 AndAlso Char.IsUpper(strPosition(0)) Then dblEs = -dblEs
        ' The formulas yield microns; the return value is in mm, so -22.78 becomes -0.02278.
        Return dblEs * 0.001
    End Function
#End Region

End Class
