Imports System.ComponentModel
Imports GearTrax.OrderedPropertyGrid

''' <summary>
''' Base of the external and internal involute splines: the standard, root and fit, units, names,
''' the stored basic values (pitch, teeth, pressure angle) and the tolerance tables both halves
''' share. Lengths are kept in the part's own units; Inch is 1 for inches and 25.4 for millimetres.
''' </summary>
<Serializable()> Public MustInherit Class SplineInherit
    Inherits Mating

#Region "Enumerations"
    ''' <summary>The standard the spline follows. The combo on the spline screen lists every member.</summary>
    Public Enum InternationalStandard
        ANSI_Diametral_B92_1_1996 = 0
        ANSI_Module_B92_2M_1980_R1989 = 2
        DIN_5480 = 3
        DIN_5482 = 4
        JIS_B_1603 = 5
        SAE = 6
    End Enum

    ''' <summary>Root form and the diameter or flanks that centre the fit.</summary>
    Public Enum RootAndFit
        Flat_Root_Side_Fit = 0
        Fillet_Root_Side_Fit = 1
        Flat_Root_Major_Diameter_Fit = 2
    End Enum

    Public Enum TeethToPattern
        None = 0
        First_10 = 1
        All = 2
    End Enum

    ''' <summary>Fit of the pair: Close takes the minimum effective clearance off the tooth.</summary>
    Public Enum enumFit
        Sloppy = 0
        Close = 1
        Major = 2
    End Enum
#End Region

#Region "Private Variables"
    Protected m_dblPressureAngle As Double = 30
    Protected m_dblDiametralPitch As Double = 20
    Protected m_intNumberofTeeth As Int32 = 24
    Protected m_dblStubPitch As Double = 40
    Protected m_dblAddendumCoef As Double = 0.5
    Protected m_dblDB() As Double
    Protected m_dblPinDiameter As Double
    <NonSerialized()> Protected m_colAuxiliarySketch As Microsoft.VisualBasic.Collection
    Private m_Standard As InternationalStandard = InternationalStandard.ANSI_Diametral_B92_1_1996
    Private m_RootAndFit As RootAndFit = RootAndFit.Flat_Root_Side_Fit
    Private m_TeethToPattern As TeethToPattern = TeethToPattern.All
    Private m_blnRecalculate As Boolean = True
    Private m_dblFaceWidth As Double = 1
    Private m_dblAddModCoef As Double
    Private m_dblDiameterNominalSAE As Double = 1
    Private m_intFit As enumFit = enumFit.Sloppy
    Private m_intClassANSI As Int32 = 5
    Private m_intClassFitANSI As SplineExternal.enmSplineFitClass = SplineExternal.enmSplineFitClass.H_h
    Private m_intClassToleranceJIS As Int32 = 5
    Private m_dblFilletRadius As Double
    Private m_strToleranceGrade As String = "9H"
    Private m_strItem(40) As String
    Private m_blnUseAutoChordal As Boolean = True
    Private m_blnUseAutoPin As Boolean = True
    ''' <summary>Diameter limits entered by hand, kept when no tolerance class computes them.</summary>
    Protected m_dblMajorDiameterMax, m_dblMajorDiameterMin, m_dblMinorDiameterMax, m_dblMinorDiameterMin As Double
#End Region

    Protected Sub New(ByVal Name As String)
        strName = Name
    End Sub

#Region "Units"
    ''' <summary>Changing the units rescales every stored length; pitch and angles stay as they are.</summary>
    <Category("b Part Modeling"), PropertyOrder(3), Description("Sets the units for the component, select inches or mm.")>
    Public Overrides Property Units() As ciUnits
        Get
            Return m_intUnits
        End Get
        Set(ByVal value As ciUnits)
            If value = m_intUnits Then Exit Property
            Dim dblFactor As Double = If(value = ciUnits.Inches, 1 / 25.4, 25.4)
            m_intUnits = value
            m_dblFaceWidth *= dblFactor
            m_dblFilletRadius *= dblFactor
            m_dblDiameterNominalSAE *= dblFactor
            m_dblPinDiameter *= dblFactor
            m_dblMajorDiameterMax *= dblFactor : m_dblMajorDiameterMin *= dblFactor
            m_dblMinorDiameterMax *= dblFactor : m_dblMinorDiameterMin *= dblFactor
            ScaleLengths(dblFactor)
            Recalculate = True
        End Set
    End Property

    ''' <summary>Rescales the lengths a derived spline keeps of its own when the units change.</summary>
    Protected Overridable Sub ScaleLengths(ByVal dblFactor As Double)
    End Sub

    ''' <summary>Format pattern: four places for inches, three for millimetres.</summary>
    <Browsable(False)> Public Overrides ReadOnly Property strDecimals() As String
        Get
            Return If(m_intUnits = ciUnits.Inches, "0.0000", "0.000")
        End Get
    End Property

    <Browsable(False)> Public Property Recalculate() As Boolean
        Get
            Return m_blnRecalculate
        End Get
        Set(ByVal value As Boolean)
            m_blnRecalculate = value
        End Set
    End Property

    ''' <summary>Warning texts by index (30 holds the module warning); indexes 4 to 7 read the effective variation of that tolerance class in mm.</summary>
    <Browsable(False)> Default Public Property Item(ByVal Index As Int32) As Object
        Get
            If Index >= 4 AndAlso Index <= 7 Then Return EffectiveVariationMM(Index)
            Return m_strItem(Index)
        End Get
        Set(ByVal value As Object)
            m_strItem(Index) = CStr(value)
        End Set
    End Property
#End Region

#Region "Standard, fit and pattern"
    <Category("a Spline"), PropertyOrder(1), Description("The standard the spline follows.")>
    Public Property Standard() As InternationalStandard
        Get
            Return m_Standard
        End Get
        Set(ByVal value As InternationalStandard)
            m_Standard = value
            Recalculate = True
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(2), Description("Root form and fit of the spline.")>
    Public Property Root_and_Fit() As RootAndFit
        Get
            Return m_RootAndFit
        End Get
        Set(ByVal value As RootAndFit)
            m_RootAndFit = value
            Recalculate = True
        End Set
    End Property

    <Category("b Part Modeling"), PropertyOrder(20), Description("Number of teeth patterned in CAD.")>
    Public Property Teeth_To_Pattern() As TeethToPattern
        Get
            Return m_TeethToPattern
        End Get
        Set(ByVal value As TeethToPattern)
            m_TeethToPattern = value
        End Set
    End Property

    <Browsable(False)> Public Property intFit() As enumFit
        Get
            If Root_and_Fit = RootAndFit.Flat_Root_Major_Diameter_Fit Then Return enumFit.Major
            Return m_intFit
        End Get
        Set(ByVal value As enumFit)
            m_intFit = value
        End Set
    End Property

    ''' <summary>ANSI tolerance class number 4 to 7.</summary>
    <Browsable(False)> Public Property intClassANSI() As Int32
        Get
            Return m_intClassANSI
        End Get
        Set(ByVal value As Int32)
            If value >= 4 AndAlso value <= 7 Then m_intClassANSI = value
            Recalculate = True
        End Set
    End Property

    ''' <summary>Fit class, 7 = h (no allowance), 6 = f, 5 = e, 4 = d; the external spline's Spline_Fit_Class.</summary>
    <Browsable(False)> Public Property intClassFitANSI() As SplineExternal.enmSplineFitClass
        Get
            Return m_intClassFitANSI
        End Get
        Set(ByVal value As SplineExternal.enmSplineFitClass)
            m_intClassFitANSI = value
            Recalculate = True
        End Set
    End Property

    <Browsable(False)> Public Property intClassToleranceJIS() As Int32
        Get
            Return m_intClassToleranceJIS
        End Get
        Set(ByVal value As Int32)
            If value >= 4 AndAlso value <= 7 Then m_intClassToleranceJIS = value
            Recalculate = True
        End Set
    End Property

    <Browsable(False)> Public Property blnUseAutoChordal() As Boolean
        Get
            Return m_blnUseAutoChordal
        End Get
        Set(ByVal value As Boolean)
            m_blnUseAutoChordal = value
        End Set
    End Property

    <Browsable(False)> Public Property blnUseAutoPin() As Boolean
        Get
            Return m_blnUseAutoPin
        End Get
        Set(ByVal value As Boolean)
            m_blnUseAutoPin = value
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(40), Description("DIN tolerance grade, e.g. 9H or 8f.")>
    Public Property Tolerance_Grade() As String
        Get
            Return m_strToleranceGrade
        End Get
        Set(ByVal value As String)
            m_strToleranceGrade = value
            Recalculate = True
        End Set
    End Property
#End Region

#Region "Stored lengths"
    <Browsable(False)> Public Property dblFaceWidth() As Double
        Get
            Return m_dblFaceWidth
        End Get
        Set(ByVal value As Double)
            If value > 0 Then m_dblFaceWidth = value
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(30), Description("Length of the spline teeth.")>
    Public Property Face_Width() As String
        Get
            Return Format(dblFaceWidth, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            Dim tmp As Double, blnValid As Boolean
            Default1.ExtractLinearValue(value, tmp, 4, LengthUnits, blnValid)
            If blnValid Then dblFaceWidth = tmp
        End Set
    End Property

    <Browsable(False)> Public Property dblAddModCoef() As Double
        Get
            Return m_dblAddModCoef
        End Get
        Set(ByVal value As Double)
            m_dblAddModCoef = value
            Recalculate = True
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(25), Description("Profile shift coefficient x.")>
    Public Property Addendum_Modification_Coefficient() As String
        Get
            Return Format(dblAddModCoef, "0.0000")
        End Get
        Set(ByVal value As String)
            If IsNumeric(value) Then dblAddModCoef = CDbl(value)
        End Set
    End Property

    ''' <summary>Nominal (major) diameter of an SAE straight sided spline.</summary>
    <Browsable(False)> Public Property dblDiameterNominalSAE() As Double
        Get
            Return m_dblDiameterNominalSAE
        End Get
        Set(ByVal value As Double)
            If value > 0 Then m_dblDiameterNominalSAE = value
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(12), Description("Nominal diameter of an SAE straight sided spline.")>
    Public Property Diameter_Nominal_SAE() As String
        Get
            Return Format(dblDiameterNominalSAE, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            Dim tmp As Double, blnValid As Boolean
            Default1.ExtractLinearValue(value, tmp, 4, LengthUnits, blnValid)
            If blnValid Then dblDiameterNominalSAE = tmp
        End Set
    End Property

    ''' <summary>Root fillet radius; when none was entered, 0.4 of the module-sized root clearance for fillet roots, else 0.2 m.</summary>
    <Browsable(False)> Public Property dblFilletRadius() As Double
        Get
            If m_dblFilletRadius > 0 Then Return m_dblFilletRadius
            Dim dblM As Double = 25.4 / m_dblDiametralPitch * Inch / 25.4
            If Root_and_Fit = RootAndFit.Fillet_Root_Side_Fit Then Return 0.4 * dblM
            Return 0.2 * dblM
        End Get
        Set(ByVal value As Double)
            m_dblFilletRadius = value
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(35), Description("Minimum root fillet radius.")>
    Public Property Fillet_Radius() As String
        Get
            Return Format(dblFilletRadius, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            Dim tmp As Double, blnValid As Boolean
            Default1.ExtractLinearValue(value, tmp, 4, LengthUnits, blnValid)
            If blnValid Then dblFilletRadius = tmp
        End Set
    End Property
#End Region

#Region "Basic geometry from the stored values"
    ''' <summary>Module in mm of the stored diametral pitch.</summary>
    Protected ReadOnly Property dblModuleBasic() As Double
        Get
            Return 25.4 / m_dblDiametralPitch
        End Get
    End Property

    ''' <summary>Pitch diameter in mm of the stored pitch and teeth.</summary>
    Protected ReadOnly Property dblPitchDiameterMM() As Double
        Get
            Return m_intNumberofTeeth * dblModuleBasic
        End Get
    End Property

    ''' <summary>Basic tooth or space: half the circular pitch, plus 2 x m tan(a) of profile shift for DIN, in part units.</summary>
    Protected ReadOnly Property dblBasicCircularHalf() As Double
        Get
            Return Math.PI / 2 * dblModuleBasic * Inch / 25.4
        End Get
    End Property

    ''' <summary>
    ''' Diameter factors (in modules) of the four basic diameters, by pressure angle and root:
    ''' external major, external minor, internal major, internal minor. ANSI inch flat roots sit at
    ''' 1.35 modules from the pitch circle, the module standards at 1.5; fillet roots at 1.8.
    ''' </summary>
    Protected Sub GetDiameterFactors(ByRef dblExtMajor As Double, ByRef dblExtMinor As Double, ByRef dblIntMajor As Double, ByRef dblIntMinor As Double)
        Dim dblFlat As Double = If(Standard = InternationalStandard.ANSI_Diametral_B92_1_1996, 1.35, 1.5)
        Select Case m_dblPressureAngle
            Case Is <= 30.01
                dblExtMajor = 1 : dblIntMinor = -1
                If Root_and_Fit = RootAndFit.Fillet_Root_Side_Fit Then
                    dblExtMinor = -1.8 : dblIntMajor = 1.8
                ElseIf Root_and_Fit = RootAndFit.Flat_Root_Major_Diameter_Fit Then
                    dblExtMinor = -dblFlat : dblIntMajor = 1
                Else
                    dblExtMinor = -dblFlat : dblIntMajor = dblFlat
                End If
            Case Is <= 37.51
                dblExtMajor = 0.9 : dblExtMinor = -1.4 : dblIntMajor = 1.4 : dblIntMinor = -0.9
            Case Else
                dblExtMajor = 0.8 : dblExtMinor = -1.2 : dblIntMajor = 1.2 : dblIntMinor = -0.8
        End Select
    End Sub

    ''' <summary>ISO 286 tolerance unit i in microns for a size d in mm.</summary>
    Protected Shared Function ToleranceUnit(ByVal d As Double) As Double
        If d <= 0 Then Return 0
        If d <= 500 Then Return 0.45 * d ^ (1 / 3) + 0.001 * d
        Return 0.004 * d + 2.1
    End Function

    ''' <summary>IT grade tolerance in mm for a size in mm after ISO 286 (IT7 = 16 i, IT8 = 25 i, IT9 = 40 i, IT10 = 64 i, IT11 = 100 i, IT12 = 160 i).</summary>
    Protected Shared Function ITTolerance(ByVal d As Double, ByVal intGrade As Int32) As Double
        Dim dblK As Double
        Select Case intGrade
            Case 7 : dblK = 16
            Case 8 : dblK = 25
            Case 9 : dblK = 40
            Case 10 : dblK = 64
            Case 11 : dblK = 100
            Case 12 : dblK = 160
            Case Else : dblK = 250
        End Select
        ' ISO 286 takes i at the geometric mean of the size step that holds d (up to 3 mm: 1 and 3).
        Dim arSteps() As Double = {0, 3, 6, 10, 18, 30, 50, 80, 120, 180, 250, 315, 400, 500, 630, 800, 1000, 1250, 1600, 2000, 2500, 3150}
        Dim n As Int32 = Array.FindIndex(arSteps, Function(x) x >= d)
        If n > 0 Then d = Math.Sqrt(Math.Max(arSteps(n - 1), 1) * arSteps(n))
        Return dblK * ToleranceUnit(d) * 0.001
    End Function

    ''' <summary>
    ''' Total space width or tooth thickness tolerance T + lambda in microns for tolerance class 4 to
    ''' 7: k1 i* + k2 i**, i* from the pitch diameter and i** from the basic space width, both in mm.
    ''' </summary>
    Public ReadOnly Property dblTotalToleranceModule(ByVal my_Class As Int32) As Double
        Get
            Dim dblIStar As Double = ToleranceUnit(dblPitchDiameterMM)
            Dim dblIStar2 As Double = ToleranceUnit(Math.PI / 2 * dblModuleBasic)
            Select Case my_Class
                Case 4 : Return 10 * dblIStar + 40 * dblIStar2
                Case 5 : Return 16 * dblIStar + 64 * dblIStar2
                Case 6 : Return 25 * dblIStar + 100 * dblIStar2
                Case 7 : Return 40 * dblIStar + 160 * dblIStar2
                Case Else : Return 0
            End Select
        End Get
    End Property

    ''' <summary>Lead (helix) variation f-beta in microns over the face width, by class.</summary>
    Public Function GetLeadVariationModule(ByVal my_Class As Int32) As Double
        Dim g As Double = m_dblFaceWidth * 25.4 / Inch
        Select Case my_Class
            Case 4 : Return 0.8 * Math.Sqrt(g) + 4
            Case 5 : Return 1 * Math.Sqrt(g) + 5
            Case 6 : Return 1.25 * Math.Sqrt(g) + 6.3
            Case 7 : Return 2 * Math.Sqrt(g) + 10
            Case Else : Return 0
        End Select
    End Function

    ''' <summary>
    ''' Effective variation lambda in mm: 0.6 times the root sum square of total index variation Fp,
    ''' total profile variation Ff and lead variation f-beta (microns).
    ''' </summary>
    Protected Function EffectiveVariationMM(ByVal my_Class As Int32) As Double
        Dim Sp As Double = dblPitchDiameterMM * Math.PI / 2
        Dim k As Double = dblModuleBasic + 0.0125 * dblPitchDiameterMM
        Dim dblFp, dblFf As Double
        Select Case my_Class
            Case 4 : dblFp = 2.5 * Math.Sqrt(Sp) + 6.3 : dblFf = 1.6 * k + 10
            Case 5 : dblFp = 3.55 * Math.Sqrt(Sp) + 9 : dblFf = 2.5 * k + 16
            Case 6 : dblFp = 5 * Math.Sqrt(Sp) + 12.5 : dblFf = 4 * k + 25
            Case 7 : dblFp = 7.1 * Math.Sqrt(Sp) + 18 : dblFf = 6.3 * k + 40
            Case Else : Return 0
        End Select
        Return 0.6 * Math.Sqrt(dblFp ^ 2 + dblFf ^ 2 + GetLeadVariationModule(my_Class) ^ 2) * 0.001
    End Function

    ''' <summary>
    ''' Fundamental deviation es of the external spline (tooth thickness reduction) in mm for a
    ''' pitch diameter in mm and fit class (7 = h: 0, 6 = f, 5 = e, 4 = d), after ISO 286 shafts.
    ''' </summary>
    Public Function GetToothThicknessReductionModule(ByVal dblPitchDiameterMM As Double, ByVal intFitClass As Int32) As Double
        Dim D As Double = Math.Max(dblPitchDiameterMM, 1)
        Select Case intFitClass
            Case 6 : Return 5.5 * D ^ 0.41 * 0.001
            Case 5 : Return 11 * D ^ 0.41 * 0.001
            Case 4 : Return 16 * D ^ 0.44 * 0.001
            Case Else : Return 0
        End Select
    End Function

    ''' <summary>
    ''' Machining tolerance T (the total tolerance less the effective variation) in inches for an
    ''' ANSI class, used by the inch standards.
    ''' </summary>
    Public ReadOnly Property dblMachineToleranceANSI(ByVal my_Class As Int32) As Double
        Get
            Return (dblTotalToleranceModule(my_Class) * 0.001 - EffectiveVariationMM(my_Class)) / 25.4 * Inch
        End Get
    End Property

    ''' <summary>Form clearance c_F in part units: 0.001 D within 0.001..0.010 in (module: 0.1 m).</summary>
    Protected ReadOnly Property dblFormClearanceBasic() As Double
        Get
            If Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 OrElse Standard = InternationalStandard.SAE Then
                Dim c As Double = 0.001 * m_intNumberofTeeth / m_dblDiametralPitch
                Return Math.Min(Math.Max(c, 0.001), 0.01) * Inch
            End If
            Return 0.1 * dblModuleBasic * Inch / 25.4
        End Get
    End Property

    ''' <summary>Deviation of this spline's maximum-material actual limit from basic, in part units (its share of the minimum actual clearance).</summary>
    <Browsable(False)> Public MustOverride ReadOnly Property dblMBD() As Double

    ''' <summary>Minimum actual clearance share of this spline, added to the mate's dblMBD: this spline's own deviation when the mate has one, else none.</summary>
    Public Function GetEffectiveVariation(ByVal dblMateMBD As Double) As Double
        Return dblMBD
    End Function
#End Region

#Region "Values each spline computes for itself, and their texts"
    <Browsable(False)> Public MustOverride ReadOnly Property dblDINTG() As Double
    <Browsable(False)> Public MustOverride ReadOnly Property dblFormDiameter() As Double
    <Browsable(False)> Public MustOverride Property dblMajorDiameterMax() As Double
    <Browsable(False)> Public MustOverride Property dblMajorDiameterMin() As Double
    <Browsable(False)> Public MustOverride Property dblMinorDiameterMax() As Double
    <Browsable(False)> Public MustOverride Property dblMinorDiameterMin() As Double
    <Browsable(False)> Public MustOverride ReadOnly Property dblAddendumModification() As Double
    <Browsable(False)> Public MustOverride ReadOnly Property dblPinDiameterGoNoGo() As Double

    <Category("c Tolerances"), PropertyOrder(11), Description("Effective tolerance in microns.")>
    Public ReadOnly Property Teff_um() As String
        Get
            Return Format(0.4 * dblDINTG * 1000, "0")
        End Get
    End Property

    <Category("c Tolerances"), PropertyOrder(12), Description("Actual tolerance in microns.")>
    Public ReadOnly Property Tact_um() As String
        Get
            Return Format(0.6 * dblDINTG * 1000, "0")
        End Get
    End Property

    ''' <summary>Total tolerance T + lambda of the ANSI class in microns.</summary>
    <Browsable(False)> Public ReadOnly Property TotalTolerance_um() As String
        Get
            Return Format(dblTotalToleranceModule(intClassANSI), "0")
        End Get
    End Property

    ''' <summary>Minimum effective clearance c_v of the ANSI fit class in microns (none for H and h).</summary>
    <Browsable(False)> Public ReadOnly Property MinEffectiveClearance_um() As String
        Get
            Return Format(GetToothThicknessReductionModule(dblPitchDiameterMM, intClassFitANSI) * 1000, "0")
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property Teff() As String
        Get
            Return Format(0.4 * dblDINTG * Inch / 25.4, strDecimals) & LengthUnits
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property Tact() As String
        Get
            Return Format(0.6 * dblDINTG * Inch / 25.4, strDecimals) & LengthUnits
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property TG() As String
        Get
            Return Format(dblDINTG * Inch / 25.4, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("a Spline"), PropertyOrder(15), Description("True involute form diameter (maximum external, minimum internal).")>
    Public ReadOnly Property Diameter_True_Involute_Form() As String
        Get
            Return Format(dblFormDiameter, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("a Spline"), PropertyOrder(16), Description("Maximum major diameter.")>
    Public Property Diameter_Major_Maximum() As String
        Get
            Return Format(dblMajorDiameterMax, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            SetLinear(value, m_dblMajorDiameterMax)
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(17), Description("Minimum major diameter.")>
    Public Property Diameter_Major_Minimum() As String
        Get
            Return Format(dblMajorDiameterMin, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            SetLinear(value, m_dblMajorDiameterMin)
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(18), Description("Maximum minor diameter.")>
    Public Property Diameter_Minor_Maximum() As String
        Get
            Return Format(dblMinorDiameterMax, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            SetLinear(value, m_dblMinorDiameterMax)
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(19), Description("Minimum minor diameter.")>
    Public Property Diameter_Minor_Minimum() As String
        Get
            Return Format(dblMinorDiameterMin, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            SetLinear(value, m_dblMinorDiameterMin)
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(22), Description("Profile shift x m.")>
    Public ReadOnly Property Addendum_Modification() As String
        Get
            Return Format(dblAddendumModification, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(451), Description("Gage pin diameter.")>
    Public ReadOnly Property Pin_Diameter_GoNoGo() As String
        Get
            Return Format(dblPinDiameterGoNoGo, strDecimals) & LengthUnits
        End Get
    End Property

    Protected Sub SetLinear(ByVal value As String, ByRef dblField As Double)
        Dim tmp As Double, blnValid As Boolean
        Default1.ExtractLinearValue(value, tmp, 4, LengthUnits, blnValid)
        If blnValid Then dblField = tmp : Recalculate = True
    End Sub
#End Region

#Region "Involute helpers"
    Protected Shared Function Inv(ByVal a As Double) As Double
        Return Math.Tan(a) - a
    End Function

    ''' <summary>Pressure angle (rad) at radius r on an involute of base radius rb.</summary>
    Protected Shared Function AngleAtRadius(ByVal rb As Double, ByVal r As Double) As Double
        If r <= rb Then Return 0
        Return Math.Acos(rb / r)
    End Function
#End Region

End Class
