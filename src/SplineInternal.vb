Imports System.ComponentModel
Imports GearTrax.OrderedPropertyGrid

''' <summary>
''' The internal (female) involute spline, counterpart of SplineExternal. Space widths take the
''' place of tooth thicknesses: the minimum effective space width is the basic space width (fit
''' class H), the actual and effective limits follow from the tolerance class (T + lambda and the
''' effective variation lambda), or from the DIN deviation and grade. Lengths are in part units.
''' </summary>
<Serializable()> Public Class SplineInternal
    Inherits SplineInherit

#Region "Enumerations"
    ''' <summary>Hub tolerance positions of DIN 5480 (upper case: space width deviations).</summary>
    Public Enum enmTolerance_Position
        ''' <summary>
        ''' DIN tolerance positions for the hub. dblDinAei passes only the first character of the
        ''' member name to the fundamental deviation lookup, so JS is sent as "J" and No_Class as
        ''' "N". HasClass treats No_Class as the switch back to the entered limits for both DIN
        ''' standards.
        ''' </summary>
        F
        G
        H
        JS
        K
        M
        N
        P
        R
        S
        No_Class
    End Enum

    ''' <summary>PartCAD builds the spline itself only for NotCreatingGoNoGo (0).</summary>
    Public Enum CADCreatingGoNoGo
        NotCreatingGoNoGo = 0
        ''' <summary>
        ''' dblSpaceWidth maps each gage to one limit: the go composite plug to the minimum
        ''' effective width, the no-go composite plug to the maximum effective width, and the no-go
        ''' sector plug to the maximum actual width. PartCAD treats every nonzero member as a gage.
        ''' </summary>
        Go_Composite_Plug_Gage = 1
        NotGo_Composite_Plug_Gage = 2
        NotGo_Sector_Plug_Gage = 3
    End Enum

    ''' <summary>
    ''' The member values equal the class numbers, so the Tolerance_Class setter can copy a chosen
    ''' class straight into intClassANSI. No_Class is 0 here.
    ''' </summary>
    Public Enum enumTolerance_Class
        No_Class = 0
        Class_4 = 4
        Class_5 = 5
        Class_6 = 6
        Class_7 = 7
    End Enum

    ''' <summary>
    ''' Unlike the ANSI enum, No_Class is 1 here. The setter compares against the member, not the
    ''' number, so the value 1 never reaches intClassToleranceJIS.
    ''' </summary>
    Public Enum enumTolerance_ClassJIS
        No_Class = 1
        Class_4 = 4
        Class_5 = 5
        Class_6 = 6
        Class_7 = 7
    End Enum
#End Region

#Region "Private Variables"
    ''' <summary>
    ''' Annotation data for this spline, created with the object and exposed unchanged through the
    ''' Annotation property.
    ''' </summary>
    Private m_Annotation As New AnnotationSplineInternal
    ''' <summary>
    ''' Both class selections start at class 5, so a new spline has computed limits under ANSI and
    ''' JIS until No_Class is picked.
    ''' </summary>
    Private m_ToleranceClass As enumTolerance_Class = enumTolerance_Class.Class_5
    Private m_ToleranceClassJIS As enumTolerance_ClassJIS = enumTolerance_ClassJIS.Class_5
    ''' <summary>
    ''' The fit class defaults to H_h. Only the properties below read or write it; the space width
    ''' and diameter calculations don't use it.
    ''' </summary>
    Private m_FitClass As SplineExternal.enmSplineFitClass = SplineExternal.enmSplineFitClass.H_h
    Private m_FitClassJIS As SplineExternal.enmSplineFitClassJIS = SplineExternal.enmSplineFitClassJIS.H_h
    Private m_Deviation As enmTolerance_Position = enmTolerance_Position.H
    ''' <summary>
    ''' The manufacturing method is stored for the property grid only. Nothing in this class
    ''' computes from it.
    ''' </summary>
    Private m_Manufacturing As SplineExternal.ManufacturingMethod = SplineExternal.ManufacturingMethod.Broaching
    ''' <summary>
    ''' The gage selection drives dblSpaceWidth, PartCAD's part name and whether the tooth extrusion
    ''' cuts or bosses.
    ''' </summary>
    Private m_GoNoGo As CADCreatingGoNoGo = CADCreatingGoNoGo.NotCreatingGoNoGo
    ''' <summary>
    ''' Hub outside diameter in part units. ScaleLengths rescales it together with the stored space
    ''' width limits.
    ''' </summary>
    Private m_dblBlankDiameter As Double = 1.5
    ''' <summary>
    ''' Cached space width limits in part units. Each limit getter overwrites its field whenever
    ''' HasClass is true. The stored value is returned unchanged only when the selection is
    ''' No_Class, which is how hand-entered limits survive.
    ''' </summary>
    Private m_dblMinEffectiveSpaceWidth, m_dblMaxEffectiveSpaceWidth, m_dblMinActualSpaceWidth, m_dblMaxActualSpaceWidth As Double
    ''' <summary>
    ''' Zero means the span tooth count is computed automatically (see intNumberOfTeethtoGageOver).
    ''' </summary>
    Private m_intNumberOfTeethtoGageOver As Int32
#End Region

    Public Sub New(ByVal Name As String)
        ' The name is handed to SplineInherit. Every other field keeps its initializer above.
        MyBase.New(Name)
    End Sub

    ''' <summary>
    ''' Multiplies every stored length of this class by the same factor. For example, a factor of 2
    ''' turns the 1.5 blank diameter into 3. The pitch-derived values need no scaling because they
    ''' are recomputed from the pitch on every read.
    ''' </summary>
    Protected Overrides Sub ScaleLengths(ByVal dblFactor As Double)
        m_dblBlankDiameter *= dblFactor
        m_dblMinEffectiveSpaceWidth *= dblFactor : m_dblMaxEffectiveSpaceWidth *= dblFactor
        m_dblMinActualSpaceWidth *= dblFactor : m_dblMaxActualSpaceWidth *= dblFactor
    End Sub

#Region "Selections"
    ''' <summary>
    ''' Hidden from the property grid and kept only as a reference to the annotation object.
    ''' </summary>
    <Browsable(False)> Public Property Annotation() As AnnotationSplineInternal
        Get
            Return m_Annotation
        End Get
        Set(ByVal value As AnnotationSplineInternal)
            m_Annotation = value
        End Set
    End Property

    <Category("c Tolerances"), PropertyOrder(1), Description("ANSI tolerance class; No_Class keeps the entered limits.")>
    Public Property Tolerance_Class() As enumTolerance_Class
        Get
            Return m_ToleranceClass
        End Get
        Set(ByVal value As enumTolerance_Class)
            m_ToleranceClass = value
            ' Only a real class is copied into intClassANSI. Choosing No_Class leaves the last
            ' real class in place for ActiveClass. Recalculate makes myDB rebuild the profile on
            ' its next read.
            If value <> enumTolerance_Class.No_Class Then intClassANSI = value
            Recalculate = True
        End Set
    End Property

    ''' <summary>The ANSI tolerance class number of the internal spline.</summary>
    <Browsable(False)> Public ReadOnly Property intClass() As Int32
        Get
            ' Always the ANSI number, whatever the standard. ActiveClass, not this property,
            ' switches to the JIS class.
            Return intClassANSI
        End Get
    End Property

    <Category("c Tolerances"), PropertyOrder(2), Description("JIS tolerance class; No_Class keeps the entered limits.")>
    Public Property Tolerance_Class_JIS() As enumTolerance_ClassJIS
        Get
            Return m_ToleranceClassJIS
        End Get
        Set(ByVal value As enumTolerance_ClassJIS)
            m_ToleranceClassJIS = value
            ' Because JIS No_Class is 1, this guard also keeps the number 1 out of
            ' intClassToleranceJIS.
            If value <> enumTolerance_ClassJIS.No_Class Then intClassToleranceJIS = value
            Recalculate = True
        End Set
    End Property

    <Category("c Tolerances"), PropertyOrder(3), Description("Fit class of the pair; the internal spline is always H.")>
    Public Property Spline_Fit_Class() As SplineExternal.enmSplineFitClass
        Get
            Return m_FitClass
        End Get
        Set(ByVal value As SplineExternal.enmSplineFitClass)
            ' No Recalculate is set, because the cached profile doesn't depend on the fit class.
            m_FitClass = value
        End Set
    End Property

    <Browsable(False)> Public Property Spline_INT_Fit_Class_ANSI() As SplineExternal.enmSplineFitClass
        Get
            ' Alias of Spline_Fit_Class under a second name; both read and write m_FitClass.
            Return Spline_Fit_Class
        End Get
        Set(ByVal value As SplineExternal.enmSplineFitClass)
            Spline_Fit_Class = value
        End Set
    End Property

    <Category("c Tolerances"), PropertyOrder(4), Description("JIS fit class.")>
    Public Property Spline_Fit_Class_JIS() As SplineExternal.enmSplineFitClassJIS
        Get
            Return m_FitClassJIS
        End Get
        Set(ByVal value As SplineExternal.enmSplineFitClassJIS)
            ' Stored only. No computation in this class reads the JIS fit class.
            m_FitClassJIS = value
        End Set
    End Property

    <Category("c Tolerances"), PropertyOrder(5), Description("DIN space width deviation (tolerance position).")>
    Public Property Deviation() As enmTolerance_Position
        Get
            Return m_Deviation
        End Get
        Set(ByVal value As enmTolerance_Position)
            ' The DIN space width limits and Ae depend on the deviation letter, so the profile is
            ' flagged for rebuild.
            m_Deviation = value
            Recalculate = True
        End Set
    End Property

    <Category("c Tolerances"), PropertyOrder(6), Description("DIN manufacturing method.")>
    Public Property Manufacturing_Method_DIN() As SplineExternal.ManufacturingMethod
        Get
            Return m_Manufacturing
        End Get
        Set(ByVal value As SplineExternal.ManufacturingMethod)
            ' Stored only, with no Recalculate, because no limit here depends on it.
            m_Manufacturing = value
        End Set
    End Property

    <Category("b Part Modeling"), PropertyOrder(30), Description("Builds the spline or one of its go/no-go plug gages.")>
    Public Property Spline_Gages_INT() As CADCreatingGoNoGo
        Get
            Return m_GoNoGo
        End Get
        Set(ByVal value As CADCreatingGoNoGo)
            ' Changing the gage changes dblSpaceWidth, so the cached profile must be rebuilt.
            m_GoNoGo = value
            Recalculate = True
        End Set
    End Property
#End Region

#Region "Basic values"
    <Browsable(False)> Public Property intNumberOfTeeth() As Int32
        Get
            ' The getter clamps the count to each standard and writes the result back. Under SAE,
            ' any count other than 4, 6, 10 or 16 becomes 10 (12 teeth reads as 10). The stored
            ' value stays changed even after switching to another standard.
            If Standard = InternationalStandard.SAE AndAlso m_intNumberofTeeth <> 4 AndAlso m_intNumberofTeeth <> 6 AndAlso m_intNumberofTeeth <> 10 AndAlso m_intNumberofTeeth <> 16 Then m_intNumberofTeeth = 10
            ' DIN 5482 allows 8 to 44 teeth, excluding 11. Anything else, such as 50, is reset to
            ' 16.
            If Standard = InternationalStandard.DIN_5482 AndAlso (m_intNumberofTeeth < 8 Or m_intNumberofTeeth > 44 Or m_intNumberofTeeth = 11) Then m_intNumberofTeeth = 16
            Return m_intNumberofTeeth
        End Get
        Set(ByVal value As Int32)
            ' Only 1 to 999 is accepted, and Recalculate is set only then. Other values are
            ' ignored without notice. The 999 limit also keeps the count within the Int16 used by
            ' Number_of_teeth.
            If value > 0 And value < 1000 Then m_intNumberofTeeth = value : Recalculate = True
        End Set
    End Property

    ''' <summary>Diametral pitch; DIN 5482 fixes it by tooth count as the external spline does.</summary>
    <Browsable(False)> Public Property dblDiametralPitch() As Double
        Get
            ' Under DIN 5482 the pitch is forced from the tooth count band and written back to the
            ' field. For example, 20 teeth falls in the 21 band: P = 13.368…, so dblModule = 25.4
            ' / 13.368… = 1.9 mm.
            If Standard = InternationalStandard.DIN_5482 Then
                Select Case intNumberOfTeeth
                    Case Is <= 14 : m_dblDiametralPitch = 15.875
                    Case Is <= 18 : m_dblDiametralPitch = 14.514285714285714
                    Case Is <= 21 : m_dblDiametralPitch = 13.368421052631579
                    Case Is <= 28 : m_dblDiametralPitch = 12.7
                    Case Is <= 36 : m_dblDiametralPitch = 12.095238095238095
                    Case Else : m_dblDiametralPitch = 11.288888888888888
                End Select
            End If
            Return m_dblDiametralPitch
        End Get
        Set(ByVal value As Double)
            If value > 0 Then
                m_dblDiametralPitch = value
                ' Also stores the stub pitch in the base field. The dblStubPitch property below
                ' recomputes it anyway.
                m_dblStubPitch = value * 2
                Recalculate = True
            End If
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property dblStubPitch() As Double
        Get
            ' Always twice the diametral pitch: P 10 gives 20. This is the second number in the
            ' inch designation.
            Return dblDiametralPitch * 2
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblNormalPitch() As Double
        Get
            ' Returns the diametral pitch itself. It is passed as the normal pitch argument to
            ' GetOverPinMeasurement.
            Return dblDiametralPitch
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblModule() As Double
        Get
            ' Module in mm from a pitch per inch: P 12.7 gives 25.4 / 12.7 = 2 mm. Callers
            ' multiply by Inch / 25.4 to get part units.
            Return 25.4 / dblDiametralPitch
        End Get
    End Property

    <Browsable(False)> Public Property dblPressureAngle() As Double
        Get
            ' DIN 5482 fixes the angle at 30 degrees and overwrites the stored angle.
            If Standard = InternationalStandard.DIN_5482 Then m_dblPressureAngle = 30
            Return m_dblPressureAngle
        End Get
        Set(ByVal value As Double)
            ' Both bounds are exclusive: 30 is accepted, while 12 and 50 are dropped without
            ' notice.
            If value > 12 And value < 50 Then m_dblPressureAngle = value : Recalculate = True
        End Set
    End Property

    <Browsable(False)> Public Property dblPitchDiameter() As Double
        Get
            ' d = z / P in inches, times Inch to reach part units. For example, 20 teeth at P 10
            ' gives 2 inches.
            Return intNumberOfTeeth / dblDiametralPitch * Inch
        End Get
        Set(ByVal value As Double)
            ' Inverts d = z / P using the current tooth count, so set the tooth count before the
            ' pitch diameter. The new pitch goes through the dblDiametralPitch setter.
            If value > 0 Then dblDiametralPitch = intNumberOfTeeth / value * Inch
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property dblBaseDiameter() As Double
        Get
            ' d_b = d cos(a). For example, d = 2 at 30 degrees gives 1.732.
            Return dblPitchDiameter * Math.Cos(dblPressureAngle * Math.PI / 180)
        End Get
    End Property

    <Browsable(False)> Public Property dblCirclePitch() As Double
        Get
            ' p = π / P in inches, scaled to part units. P 10 gives 0.31416 in.
            Return Math.PI / dblDiametralPitch * Inch
        End Get
        Set(ByVal value As Double)
            ' Inverts p = π / P through the pitch setter, which also rejects non-positive values.
            If value > 0 Then dblDiametralPitch = Math.PI / value * Inch
        End Set
    End Property

    <Browsable(False)> Public Property dblBlankDiameter() As Double
        Get
            Return m_dblBlankDiameter
        End Get
        Set(ByVal value As Double)
            ' Zero or negative diameters are ignored.
            If value > 0 Then m_dblBlankDiameter = value
        End Set
    End Property

    <Browsable(False)> Public Overrides ReadOnly Property dblAddendumModification() As Double
        Get
            ' x m converted from mm to part units, since Inch / 25.4 turns mm into part units
            ' throughout this class.
            Return dblAddModCoef * dblModule * Inch / 25.4
        End Get
    End Property

    ''' <summary>DIN reference diameter d_B = m z + 2 x m + 1.1 m in mm.</summary>
    <Browsable(False)> Public ReadOnly Property dblDINReferenceDiameter() As Double
        Get
            ' DIN 5482 rounds m (z + 1.1) to whole mm and ignores the addendum coefficient. For
            ' example, 16 teeth gives P 14.514 and m = 1.75, so 1.75 × 17.1 = 29.925, which rounds
            ' to 30 mm. Math.Round rounds exact halves to even.
            If Standard = InternationalStandard.DIN_5482 Then Return Math.Round(dblModule * (intNumberOfTeeth + 1.1))
            ' Unrounded and in mm. Every caller converts the result with Inch / 25.4.
            Return dblModule * (intNumberOfTeeth + 2 * dblAddModCoef + 1.1)
        End Get
    End Property

    ''' <summary>Effective variation lambda of the class in part units.</summary>
    <Browsable(False)> Public ReadOnly Property dblEffectiveVariation() As Double
        Get
            ' The lambda from EffectiveVariationMM for the active class is treated as mm and
            ' converted to part units.
            Return EffectiveVariationMM(ActiveClass) * Inch / 25.4
        End Get
    End Property

    ''' <summary>Total space width tolerance T + lambda of the class in part units.</summary>
    <Browsable(False)> Public ReadOnly Property dblTotalTolerance() As Double
        Get
            ' The class value is scaled by 0.001 to mm, then converted to part units.
            Return dblTotalToleranceModule(ActiveClass) * 0.001 * Inch / 25.4
        End Get
    End Property

    Private ReadOnly Property ActiveClass() As Int32
        Get
            ' Only JIS uses the JIS class number. All other standards, DIN included, read the ANSI
            ' number here.
            Return If(Standard = InternationalStandard.JIS_B_1603, intClassToleranceJIS, intClassANSI)
        End Get
    End Property

    Public Overrides ReadOnly Property dblMBD() As Double
        Get
            ' Minimum actual minus basic space width. Outside DIN, the minimum effective width
            ' equals the basic width, so this reduces to lambda. Under DIN it is Aei + 0.4 T_G.
            Return dblMinActualSpaceWidth - dblSpaceWidthBasic
        End Get
    End Property

    ''' <summary>True when the standard's tolerance selection computes the limits.</summary>
    Private Function HasClass() As Boolean
        ' Every limit and diameter getter first asks this function. When it returns False, they
        ' return their stored fields, so limits typed into the grid are kept instead of
        ' recomputed.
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

#Region "DIN deviations"
    <Browsable(False)> Public Overrides ReadOnly Property dblDINTG() As Double
        Get
            ' The DIN total tolerance uses the grade, the reference diameter m z in mm and the
            ' module.
            Return SplineExternal.DINTotalTolerance(Tolerance_Grade, dblModule * intNumberOfTeeth, dblModule)
        End Get
    End Property

    ''' <summary>Lower deviation of the effective space width (the fundamental deviation EI) in part units.</summary>
    <Browsable(False)> Public ReadOnly Property dblDinAei() As Double
        Get
            ' The lookup result is treated as mm and converted to part units. The diameter
            ' argument is m z in mm.
            Return SplineExternal.DINFundamentalDeviation(Deviation.ToString.Substring(0, 1), dblModule * intNumberOfTeeth) * Inch / 25.4
        End Get
    End Property

    ''' <summary>Lower deviation of the actual space width: Aei plus the effective part of T_G.</summary>
    <Browsable(False)> Public ReadOnly Property dblDINAeiE() As Double
        Get
            ' Adds 0.4 of T_G, converted as mm, to the effective deviation to give the lower limit
            ' of the actual space width.
            Return dblDinAei + 0.4 * dblDINTG * Inch / 25.4
        End Get
    End Property

    ''' <summary>Upper deviation of the actual space width: Aei plus T_G.</summary>
    <Browsable(False)> Public ReadOnly Property dblDINAee() As Double
        Get
            ' Adds the whole of T_G to Aei, so the actual width band runs from Aei + 0.4 T_G to
            ' Aei + T_G.
            Return dblDinAei + dblDINTG * Inch / 25.4
        End Get
    End Property

    <Category("c Tolerances"), PropertyOrder(10), Description("Effective lower deviation Ae in microns.")>
    Public ReadOnly Property Ae_um() As String
        Get
            ' Part units to microns: divide by Inch to get inches, then multiply by 25,400. For
            ' example, 0.0005 in becomes 12.7, shown as "13".
            Return Format(dblDinAei / Inch * 25400, "0")
        End Get
    End Property

    ''' <summary>Minimum effective clearance c_v of the internal spline's fit position H in microns: none.</summary>
    <Browsable(False)> Public ReadOnly Property H() As String
        Get
            ' A fixed "0" string. It is not computed from any tolerance.
            Return "0"
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property Ae() As String
        Get
            ' Aei in part units with the user's decimals and unit suffix.
            Return Format(dblDinAei, strDecimals) & LengthUnits
        End Get
    End Property
#End Region

#Region "Space widths"
    ''' <summary>Basic space width: half the circular pitch (SAE: the mating tooth width), plus the DIN profile shift 2 x m tan(a).</summary>
    <Browsable(False)> Public ReadOnly Property dblSpaceWidthBasic() As Double
        Get
            ' The basic space width depends on the standard. Every limit below starts from it.
            Select Case Standard
                Case InternationalStandard.SAE
                    ' SAE: the nominal diameter times the tooth ratio. For example, 10 teeth on a
                    ' 1.0 nominal gives 0.156.
                    Return dblDiameterNominalSAE * SAEToothRatio(intNumberOfTeeth)
                Case InternationalStandard.DIN_5480, InternationalStandard.DIN_5482
                    ' DIN: π m / 2 plus 2 x m tan(a), in mm, then converted to part units. For
                    ' example, m 2 with x 0 gives 3.1416 mm.
                    Return (Math.PI / 2 * dblModule + 2 * dblAddModCoef * dblModule * Math.Tan(dblPressureAngle * Math.PI / 180)) * Inch / 25.4
                Case Else
                    ' ANSI and JIS: half the circular pitch. For example, P 10 gives 0.15708 in.
                    Return dblCirclePitch / 2
            End Select
        End Get
    End Property

    ''' <summary>Minimum effective space width: the basic width (fit H), DIN: basic + Aei.</summary>
    <Browsable(False)> Public Property dblMinEffectiveSpaceWidth() As Double
        Get
            ' With a class, the computed value is written into the field on every read. Switching
            ' to No_Class then keeps the last computed value as the starting entered value.
            If Not HasClass() Then Return m_dblMinEffectiveSpaceWidth
            If Standard = InternationalStandard.DIN_5480 OrElse Standard = InternationalStandard.DIN_5482 Then
                ' DIN adds the fundamental deviation Aei to the basic width.
                m_dblMinEffectiveSpaceWidth = dblSpaceWidthBasic + dblDinAei
            Else
                ' Fit H: the minimum effective width is exactly the basic width.
                m_dblMinEffectiveSpaceWidth = dblSpaceWidthBasic
            End If
            Return m_dblMinEffectiveSpaceWidth
        End Get
        Set(ByVal value As Double)
            m_dblMinEffectiveSpaceWidth = value
        End Set
    End Property

    ''' <summary>Maximum actual space width: minimum effective + T + lambda (DIN: basic + Aee).</summary>
    <Browsable(False)> Public Property dblMaxActualSpaceWidth() As Double
        Get
            If Not HasClass() Then Return m_dblMaxActualSpaceWidth
            If Standard = InternationalStandard.DIN_5480 OrElse Standard = InternationalStandard.DIN_5482 Then
                ' DIN: basic + Aei + T_G.
                m_dblMaxActualSpaceWidth = dblSpaceWidthBasic + dblDINAee
            Else
                ' Basic plus T + lambda. For example, 0.15708 + 0.0030 = 0.16008 in.
                m_dblMaxActualSpaceWidth = dblMinEffectiveSpaceWidth + dblTotalTolerance
            End If
            Return m_dblMaxActualSpaceWidth
        End Get
        Set(ByVal value As Double)
            m_dblMaxActualSpaceWidth = value
        End Set
    End Property

    ''' <summary>Minimum actual space width: minimum effective + lambda (DIN: basic + AeiE).</summary>
    <Browsable(False)> Public Property dblMinActualSpaceWidth() As Double
        Get
            If Not HasClass() Then Return m_dblMinActualSpaceWidth
            If Standard = InternationalStandard.DIN_5480 OrElse Standard = InternationalStandard.DIN_5482 Then
                ' DIN: basic + Aei + 0.4 T_G.
                m_dblMinActualSpaceWidth = dblSpaceWidthBasic + dblDINAeiE
            Else
                ' Basic plus lambda. For example, 0.15708 + 0.0012 = 0.15828 in.
                m_dblMinActualSpaceWidth = dblMinEffectiveSpaceWidth + dblEffectiveVariation
            End If
            Return m_dblMinActualSpaceWidth
        End Get
        Set(ByVal value As Double)
            m_dblMinActualSpaceWidth = value
        End Set
    End Property

    ''' <summary>Maximum effective space width: maximum actual less lambda (DIN: less the effective tolerance).</summary>
    <Browsable(False)> Public Property dblMaxEffectiveSpaceWidth() As Double
        Get
            If Not HasClass() Then Return m_dblMaxEffectiveSpaceWidth
            If Standard = InternationalStandard.DIN_5480 OrElse Standard = InternationalStandard.DIN_5482 Then
                ' Reads the maximum actual width first, then removes 0.4 T_G. The result is basic
                ' + Aei + 0.6 T_G.
                m_dblMaxEffectiveSpaceWidth = dblMaxActualSpaceWidth - 0.4 * dblDINTG * Inch / 25.4
            Else
                ' The maximum actual width minus lambda, which is basic + T. For example, 0.16008
                ' − 0.0012 = 0.15888 in.
                m_dblMaxEffectiveSpaceWidth = dblMaxActualSpaceWidth - dblEffectiveVariation
            End If
            Return m_dblMaxEffectiveSpaceWidth
        End Get
        Set(ByVal value As Double)
            m_dblMaxEffectiveSpaceWidth = value
        End Set
    End Property

    ''' <summary>Space width modelled: by the gage being built, else by the option (maximum, minimum or mean actual).</summary>
    <Browsable(False)> Public ReadOnly Property dblSpaceWidth() As Double
        Get
            ' A gage is modelled at the limit it checks. Otherwise the option text picks between
            ' the two actual limits.
            Select Case Spline_Gages_INT
                Case CADCreatingGoNoGo.Go_Composite_Plug_Gage : Return dblMinEffectiveSpaceWidth
                Case CADCreatingGoNoGo.NotGo_Composite_Plug_Gage : Return dblMaxEffectiveSpaceWidth
                Case CADCreatingGoNoGo.NotGo_Sector_Plug_Gage : Return dblMaxActualSpaceWidth
                Case Else
                    ' Only the two actual limits are passed to PickLimit. The option name is
                    ' passed as text.
                    Return SplineExternal.PickLimit(Default1.objOptions.Component_Creation_Internal_Space_Width.ToString, dblMaxActualSpaceWidth, dblMinActualSpaceWidth)
            End Select
        End Get
    End Property

    ''' <summary>Tooth thickness of the internal teeth at the pitch circle: circular pitch less the space width.</summary>
    <Browsable(False)> Public ReadOnly Property dblToothThickness() As Double
        Get
            ' The internal tooth is what the pitch leaves beside the modelled space. For example,
            ' 0.31416 − 0.15828 = 0.15588.
            Return dblCirclePitch - dblSpaceWidth
        End Get
    End Property
#End Region

#Region "Diameters"
    ''' <summary>Minimum major (root) diameter of the internal spline.</summary>
    <Browsable(False)> Public Overrides Property dblMajorDiameterMin() As Double
        Get
            ' Without a class the entered diameter is kept. Otherwise the cache is recomputed and
            ' written back.
            If Not HasClass() Then Return m_dblMajorDiameterMin
            Dim fExtMaj, fExtMin, fIntMaj, fIntMin As Double
            ' All four factors are fetched, but this getter uses only fIntMaj.
            GetDiameterFactors(fExtMaj, fExtMin, fIntMaj, fIntMin)
            Select Case Standard
                Case InternationalStandard.SAE
                    ' For SAE the minimum major diameter is the nominal diameter.
                    m_dblMajorDiameterMin = dblDiameterNominalSAE
                Case InternationalStandard.DIN_5480, InternationalStandard.DIN_5482
                    ' DIN uses the reference diameter d_B in mm, which is rounded for DIN 5482,
                    ' converted to part units.
                    m_dblMajorDiameterMin = dblDINReferenceDiameter * Inch / 25.4
                Case Else
                    ' m (z + factor + 2x) in mm, converted to part units.
                    m_dblMajorDiameterMin = dblModule * (intNumberOfTeeth + fIntMaj + 2 * dblAddModCoef) * Inch / 25.4
            End Select
            Return m_dblMajorDiameterMin
        End Get
        Set(ByVal value As Double)
            m_dblMajorDiameterMin = value
        End Set
    End Property

    ''' <summary>Maximum major diameter: the minimum plus H7 for a major diameter fit, else the root tolerance 0.2 m^0.667 - 0.01 m^-0.5 plus (T + lambda) / tan(a) (mm).</summary>
    <Browsable(False)> Public Overrides Property dblMajorDiameterMax() As Double
        Get
            If Not HasClass() Then Return m_dblMajorDiameterMax
            ' Reading the minimum first also refreshes its cache.
            Dim dblMin As Double = dblMajorDiameterMin
            Dim dblTol As Double
            If Root_and_Fit = RootAndFit.Flat_Root_Major_Diameter_Fit OrElse Standard = InternationalStandard.SAE Then
                ' For a major diameter fit, and always for SAE, the IT7 tolerance is taken at the
                ' minimum diameter expressed in mm.
                dblTol = ITTolerance(dblMin * 25.4 / Inch, 7)
            Else
                Dim m As Double = dblModule
                ' Root tolerance in mm plus (T + lambda) in mm over tan(a). For example, at m 2:
                ' 0.31756 − 0.00707 + 0.0762 / 0.57735 = 0.4425 mm.
                dblTol = 0.2 * m ^ 0.667 - 0.01 / Math.Sqrt(m) + dblTotalTolerance * 25.4 / Inch / Math.Tan(dblPressureAngle * Math.PI / 180)
            End If
            ' The tolerance is in mm, so it is converted before being added to the part-unit
            ' minimum.
            m_dblMajorDiameterMax = dblMin + dblTol * Inch / 25.4
            Return m_dblMajorDiameterMax
        End Get
        Set(ByVal value As Double)
            m_dblMajorDiameterMax = value
        End Set
    End Property

    ''' <summary>Minimum minor diameter (the internal teeth tips).</summary>
    <Browsable(False)> Public Overrides Property dblMinorDiameterMin() As Double
        Get
            If Not HasClass() Then Return m_dblMinorDiameterMin
            Dim fExtMaj, fExtMin, fIntMaj, fIntMin As Double
            GetDiameterFactors(fExtMaj, fExtMin, fIntMaj, fIntMin)
            Select Case Standard
                Case InternationalStandard.SAE
                    ' SAE: the nominal diameter times the minor ratio for the tooth count.
                    m_dblMinorDiameterMin = dblDiameterNominalSAE * SplineExternal.SAEMinorRatio(intNumberOfTeeth)
                Case InternationalStandard.DIN_5480, InternationalStandard.DIN_5482
                    ' DIN: d_B − 2m. For example, 30 − 3.5 = 26.5 mm for the 16-tooth DIN 5482
                    ' case.
                    m_dblMinorDiameterMin = (dblDINReferenceDiameter - 2 * dblModule) * Inch / 25.4
                Case Else
                    ' Same pattern as the major diameter, using the internal minor factor.
                    m_dblMinorDiameterMin = dblModule * (intNumberOfTeeth + fIntMin + 2 * dblAddModCoef) * Inch / 25.4
            End Select
            Return m_dblMinorDiameterMin
        End Get
        Set(ByVal value As Double)
            m_dblMinorDiameterMin = value
        End Set
    End Property

    ''' <summary>Maximum minor diameter: the minimum plus H11 (H7 for a major diameter fit is on the major).</summary>
    <Browsable(False)> Public Overrides Property dblMinorDiameterMax() As Double
        Get
            If Not HasClass() Then Return m_dblMinorDiameterMax
            Dim dblMin As Double = dblMinorDiameterMin
            ' An H11 band above the minimum. The diameter goes in as mm, and the tolerance comes
            ' back as mm and is converted.
            m_dblMinorDiameterMax = dblMin + ITTolerance(dblMin * 25.4 / Inch, 11) * Inch / 25.4
            Return m_dblMinorDiameterMax
        End Get
        Set(ByVal value As Double)
            m_dblMinorDiameterMax = value
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property dblMajorDiameter() As Double
        Get
            ' The option text picks which major limit the model and the dedendum text use.
            Return SplineExternal.PickLimit(Default1.objOptions.Component_Creation_Major_Diameter_Int.ToString, dblMajorDiameterMax, dblMajorDiameterMin)
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblMinorDiameter() As Double
        Get
            ' The option text picks the minor limit used for the modelled ring bore and the
            ' addendum.
            Return SplineExternal.PickLimit(Default1.objOptions.Component_Creation_Minor_Diameter_Int.ToString, dblMinorDiameterMax, dblMinorDiameterMin)
        End Get
    End Property

    ''' <summary>True involute form diameter (minimum): the mate's major diameter plus twice the form clearance.</summary>
    <Browsable(False)> Public Overrides ReadOnly Property dblFormDiameter() As Double
        Get
            Dim fExtMaj, fExtMin, fIntMaj, fIntMin As Double
            GetDiameterFactors(fExtMaj, fExtMin, fIntMaj, fIntMin)
            ' DIN replaces the external major factor with 0.9 before the diameter is formed.
            If Standard = InternationalStandard.DIN_5480 OrElse Standard = InternationalStandard.DIN_5482 Then fExtMaj = 0.9
            ' The mate's major diameter m (z + factor + 2x) in part units, plus the form clearance
            ' on both sides.
            Return dblModule * (intNumberOfTeeth + fExtMaj + 2 * dblAddModCoef) * Inch / 25.4 + 2 * dblFormClearanceBasic
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblFormClearance() As Double
        Get
            ' Same value as dblFormClearanceBasic; nothing here adds a tolerance to it.
            Return dblFormClearanceBasic
        End Get
    End Property
#End Region

#Region "Pins and spans"
    ''' <summary>Measuring pin: the entered pin, else 1.68 / P (ANSI inch, 30 degrees), scaled by cos(a) / cos(30) for other angles, and 1.68 m for the module standards.</summary>
    <Browsable(False)> Public ReadOnly Property dblPinDiameter() As Double
        Get
            ' An entered pin is used only while auto pin is off and the pin is positive.
            If Not blnUseAutoPin AndAlso m_dblPinDiameter > 0 Then Return m_dblPinDiameter
            ' SAE uses a pin at 90% of the basic space width. For example, 0.156 gives 0.1404.
            If Standard = InternationalStandard.SAE Then Return dblSpaceWidthBasic * 0.9
            ' 1.68 / P times cos(a) / cos(30°), so at 30 degrees the factor is 1. For example, P
            ' 10 gives 0.168 in.
            Return 1.68 / dblDiametralPitch * Inch * Math.Cos(dblPressureAngle * Math.PI / 180) / Math.Cos(Math.PI / 6)
        End Get
    End Property

    <Browsable(False)> Public Overrides ReadOnly Property dblPinDiameterGoNoGo() As Double
        Get
            ' Plug gages are measured with the same pin as the spline.
            Return dblPinDiameter
        End Get
    End Property

    ''' <summary>Measurement between pins for a space width (internal flag set).</summary>
    Private Function BetweenPins(ByVal dblSpace As Double) As Double
        ' The space is converted to the internal tooth thickness p − e before the call. The True
        ' flag selects between-pins measurement.
        Return GetOverPinMeasurement(dblPressureAngle, intNumberOfTeeth, dblPitchDiameter, dblPinDiameter, dblCirclePitch - dblSpace, dblNormalPitch, dblPressureAngle, 0, dblCirclePitch, True, False, 0)
    End Function

    ''' <summary>Measurement over pins of a plug gage whose teeth fill a space of the given width.</summary>
    Private Function OverPinsPlug(ByVal dblSpace As Double) As Double
        ' The plug's teeth fill the space, so the space width itself is passed as the tooth
        ' thickness, with the flag False.
        Return GetOverPinMeasurement(dblPressureAngle, intNumberOfTeeth, dblPitchDiameter, dblPinDiameterGoNoGo, dblSpace, dblNormalPitch, dblPressureAngle, 0, dblCirclePitch, False, False, 0)
    End Function

    <Browsable(False)> Public ReadOnly Property dblMeasurementBetweenPinsActMax() As Double
        Get
            ' The largest space gives the largest between-pins reading of the three.
            Return BetweenPins(dblMaxActualSpaceWidth)
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblMeasurementBetweenPinsActMin() As Double
        Get
            Return BetweenPins(dblMinActualSpaceWidth)
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblMeasurementBetweenPinsEffMin() As Double
        Get
            ' Taken at the go limit, the basic width for fit H.
            Return BetweenPins(dblMinEffectiveSpaceWidth)
        End Get
    End Property

    ''' <summary>Teeth the span is measured across: k = z a / 180 + 0.5 rounded, at least 2.</summary>
    <Browsable(False)> Public Property intNumberOfTeethtoGageOver() As Int32
        Get
            ' Auto or zero gives k = round(z a / 180 + 0.5), at least 2. For example, 20 teeth at
            ' 30° gives 3.83, so k = 4. For 24 teeth, 4.5 rounds to the even 4.
            If blnUseAutoChordal OrElse m_intNumberOfTeethtoGageOver = 0 Then
                Return Math.Max(2, CInt(Math.Round(intNumberOfTeeth * dblPressureAngle / 180 + 0.5)))
            End If
            Return m_intNumberOfTeethtoGageOver
        End Get
        Set(ByVal value As Int32)
            ' Setting 0 switches auto back on. Any other value fixes k and turns auto off.
            m_intNumberOfTeethtoGageOver = value
            blnUseAutoChordal = (value = 0)
        End Set
    End Property

    ''' <summary>Span across k spaces: (k - 1) base pitches plus the base space width cos(a) (e - d inv a).</summary>
    Private Function SpanOverSpaces(ByVal dblSpace As Double) As Double
        ' Example: k 4, p 0.31416, a 30°, d 2, e 0.15708 gives 3 × 0.31416 × 0.866 + 0.866 ×
        ' (0.15708 − 2 × 0.05375) = 0.859.
        Dim a As Double = dblPressureAngle * Math.PI / 180
        Return (intNumberOfTeethtoGageOver - 1) * dblCirclePitch * Math.Cos(a) + Math.Cos(a) * (dblSpace - dblPitchDiameter * Inv(a))
    End Function

    ''' <summary>Number of teeth in each sector of the no-go sector plug.</summary>
    <Browsable(False)> Public ReadOnly Property intNumberOfTeethGoNoGoSector() As Int32
        Get
            ' Below 6 teeth the sector has 1 tooth, and below 31 it has 2.
            Dim N As Int32 = intNumberOfTeeth
            If N < 6 Then Return 1
            If N < 31 Then Return 2
            ' From 31 teeth, one more per 14 teeth, capped at 7. For example, 45 gives 4 and 101
            ' gives 7.
            Return Math.Min(7, 3 + (N - 31) \ 14)
        End Get
    End Property
#End Region

#Region "Texts"
    <Category("a Spline"), PropertyOrder(5), Description("Diametral pitch.")>
    Public Property Pitch_Diametral() As String
        Get
            ' Always four decimals, independent of strDecimals.
            Return Format(dblDiametralPitch, "0.0000")
        End Get
        Set(ByVal value As String)
            ' Non-numeric text is ignored. Zero or negative values are dropped by the pitch
            ' setter.
            If IsNumeric(value) Then dblDiametralPitch = CDbl(value)
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(6), Description("Stub pitch.")>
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
            ' Module in mm becomes a pitch per inch: m 2 gives P 12.7. Zero and negatives are
            ' rejected here.
            If IsNumeric(value) AndAlso CDbl(value) > 0 Then dblDiametralPitch = 25.4 / CDbl(value)
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(8), Description("Circular pitch.")>
    Public Property Pitch_Circular() As String
        Get
            Return Format(dblCirclePitch, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            Dim tmp As Double, blnValid As Boolean
            ' Text is parsed with the length units, and only a valid parse reaches the circular
            ' pitch setter.
            Default1.ExtractLinearValue(value, tmp, 4, LengthUnits, blnValid)
            If blnValid Then dblCirclePitch = tmp
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(9), Description("Number of teeth.")>
    Public Property Number_of_teeth() As Int16
        Get
            ' Reading goes through the clamped getter, so under SAE or DIN 5482 the shown count
            ' may differ from the one entered.
            Return CShort(intNumberOfTeeth)
        End Get
        Set(ByVal value As Int16)
            ' Goes through the range check, so 0 or negative values are ignored.
            intNumberOfTeeth = value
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
            ' The pitch diameter setter derives P from the current tooth count.
            If blnValid Then dblPitchDiameter = tmp
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(11), Description("Pressure angle in degrees.")>
    Public Property Pressure_Angle() As String
        Get
            ' Formatted with a degree sign, which the setter strips again.
            Return Format(dblPressureAngle, "0.00°")
        End Get
        Set(ByVal value As String)
            ' Strips the degree sign so that "30°" parses. The range check happens in
            ' dblPressureAngle.
            Dim s As String = value.Replace("°", "").Trim
            If IsNumeric(s) Then dblPressureAngle = CDbl(s)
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
            ' Always in mm with three decimals, whatever the part units.
            Return Format(dblDINReferenceDiameter, "0.000") & " mm"
        End Get
    End Property

    <Category("a Spline"), PropertyOrder(20), Description("Addendum of the internal teeth (pitch to minor diameter).")>
    Public ReadOnly Property Addendum() As String
        Get
            ' Uses the option-selected minor diameter, so the figure follows the modelled size.
            Return Format((dblPitchDiameter - dblMinorDiameter) / 2, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("a Spline"), PropertyOrder(21), Description("Dedendum of the internal teeth (major to pitch diameter).")>
    Public ReadOnly Property Dedendum() As String
        Get
            ' Uses the option-selected major diameter.
            Return Format((dblMajorDiameter - dblPitchDiameter) / 2, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("a Spline"), PropertyOrder(23), Description("Addendum in modules.")>
    Public ReadOnly Property Coefficient_Addendum() As String
        Get
            ' Divided by the module in part units. For example, an addendum of 0.9 m shows as
            ' "0.900".
            Return Format((dblPitchDiameter - dblMinorDiameter) / 2 / (dblModule * Inch / 25.4), "0.000")
        End Get
    End Property

    <Category("a Spline"), PropertyOrder(24), Description("Dedendum in modules.")>
    Public ReadOnly Property Coefficient_Dedendum() As String
        Get
            Return Format((dblMajorDiameter - dblPitchDiameter) / 2 / (dblModule * Inch / 25.4), "0.000")
        End Get
    End Property

    <Category("a Spline"), PropertyOrder(26), Description("Fillet radius in modules.")>
    Public ReadOnly Property Coefficient_Fillet() As String
        Get
            ' The fillet radius from the base class, expressed in modules.
            Return Format(dblFilletRadius / (dblModule * Inch / 25.4), "0.000")
        End Get
    End Property

    <Category("a Spline"), PropertyOrder(27), Description("Form clearance.")>
    Public ReadOnly Property Form_Clearance() As String
        Get
            Return Format(dblFormClearance, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("a Spline"), PropertyOrder(28), Description("Outside diameter of the hub.")>
    Public Property Blank_Diameter() As String
        Get
            Return Format(dblBlankDiameter, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            ' Writes the field through SetLinear rather than through dblBlankDiameter's setter.
            SetLinear(value, m_dblBlankDiameter)
        End Set
    End Property

    <Category("c Tolerances"), PropertyOrder(21), Description("Basic space width.")>
    Public ReadOnly Property Space_Width_Basic() As String
        Get
            Return Format(dblSpaceWidthBasic, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("c Tolerances"), PropertyOrder(22), Description("Maximum actual space width.")>
    Public Property Space_Width_Actual_Maximum() As String
        Get
            Return Format(dblMaxActualSpaceWidth, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            ' The entered value is returned by the getter only while HasClass is False. With a
            ' class, the next read recomputes it.
            SetLinear(value, m_dblMaxActualSpaceWidth)
        End Set
    End Property

    <Category("c Tolerances"), PropertyOrder(23), Description("Minimum actual space width.")>
    Public Property Space_Width_Actual_Minimum() As String
        Get
            Return Format(dblMinActualSpaceWidth, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            SetLinear(value, m_dblMinActualSpaceWidth)
        End Set
    End Property

    <Category("c Tolerances"), PropertyOrder(24), Description("Maximum effective space width.")>
    Public Property Space_Width_Effective_Maximum() As String
        Get
            Return Format(dblMaxEffectiveSpaceWidth, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            SetLinear(value, m_dblMaxEffectiveSpaceWidth)
        End Set
    End Property

    <Category("c Tolerances"), PropertyOrder(25), Description("Minimum effective space width.")>
    Public Property Space_Width_Effective_Minimum() As String
        Get
            Return Format(dblMinEffectiveSpaceWidth, strDecimals) & LengthUnits
        End Get
        Set(ByVal value As String)
            SetLinear(value, m_dblMinEffectiveSpaceWidth)
        End Set
    End Property

    <Category("a Spline"), PropertyOrder(0), Description("Designation of the spline.")>
    Public ReadOnly Property Designation() As String
        Get
            Select Case Standard
                Case InternationalStandard.DIN_5480
                    ' DIN 5480: N d_B x m x z x grade, with d_B unrounded here. For example, "N
                    ' 30x2x14x…".
                    Return "N " & Format(dblDINReferenceDiameter, "0.###") & "x" & Format(dblModule, "0.###") & "x" & intNumberOfTeeth & "x" & Tolerance_Grade
                Case InternationalStandard.DIN_5482
                    ' DIN 5482: B, then d_B in whole mm, then m z in mm. For example, 16 teeth
                    ' gives "B 30x28".
                    Return "B " & Format(dblDINReferenceDiameter, "0") & "x" & Format(dblModule * intNumberOfTeeth, "0")
                Case InternationalStandard.SAE
                    Return "SAE " & intNumberOfTeeth & " SPLINE " & Format(dblDiameterNominalSAE, strDecimals) & LengthUnits
                Case InternationalStandard.ANSI_Module_B92_2M_1980_R1989, InternationalStandard.JIS_B_1603
                    ' Module standards append the class digit and H, with Class_5 becoming "5H".
                    ' The Root_and_Fit name has underscores replaced by spaces and is upper case.
                    Return "INT " & intNumberOfTeeth & "z x " & Format(dblModule, "0.###") & "m x " & Format(dblPressureAngle, "0.#") & "P " & Root_and_Fit.ToString.Replace("_", " ").ToUpper & " " & If(Standard = InternationalStandard.JIS_B_1603, Tolerance_Class_JIS.ToString, Tolerance_Class.ToString).Replace("Class_", "") & "H"
                Case Else
                    ' Inch: teeth, P/Ps, angle, then root and fit and the class digit without H.
                    ' For example, "INT 20T 10/20P 30° …".
                    Return "INT " & intNumberOfTeeth & "T " & Format(dblDiametralPitch, "0.##") & "/" & Format(dblStubPitch, "0.##") & "P " & Format(dblPressureAngle, "0.#") & "° " & Root_and_Fit.ToString.Replace("_", " ").ToUpper & " " & Tolerance_Class.ToString.Replace("Class_", "")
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
            Default1.ExtractLinearValue(value, tmp, 4, LengthUnits, blnValid)
            ' Entering 0 turns auto pin back on. Any other valid value turns it off and is used as
            ' long as it is positive.
            If blnValid Then m_dblPinDiameter = tmp : blnUseAutoPin = (tmp = 0)
        End Set
    End Property

    <Category("h Inspection"), PropertyOrder(452), Description("Measurement between pins at the maximum actual space width.")>
    Public ReadOnly Property Measurement_Between_Pins_Act_Max() As String
        Get
            Return Format(dblMeasurementBetweenPinsActMax, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(453), Description("Measurement between pins at the minimum actual space width.")>
    Public ReadOnly Property Measurement_Between_Pins_Act_Min() As String
        Get
            Return Format(dblMeasurementBetweenPinsActMin, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(454), Description("Measurement between pins at the minimum effective space width.")>
    Public ReadOnly Property Measurement_Between_Pins_Eff_Min() As String
        Get
            Return Format(dblMeasurementBetweenPinsEffMin, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(460), Description("Go composite plug measurement over pins.")>
    Public ReadOnly Property Measurement_Over_Pins_Go_Composite_Plug() As String
        Get
            ' Plug measurements get two more decimals than the other lengths.
            Return Format(OverPinsPlug(dblMinEffectiveSpaceWidth), strDecimals & "00") & LengthUnits
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(461), Description("NotGo composite plug measurement over pins.")>
    Public ReadOnly Property Measurement_Over_Pins_NotGo_Composite_Plug() As String
        Get
            Return Format(OverPinsPlug(dblMaxEffectiveSpaceWidth), strDecimals & "00") & LengthUnits
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(462), Description("NotGo sector plug measurement over pins.")>
    Public ReadOnly Property Measurement_Over_Pins_NotGo_Sector_Plug() As String
        Get
            ' The sector plug is measured at the maximum actual space width.
            Return Format(OverPinsPlug(dblMaxActualSpaceWidth), strDecimals & "00") & LengthUnits
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(463), Description("Minor diameter of the plug gage.")>
    Public ReadOnly Property Gage_Major_Diameter() As String
        Get
            ' The minimum major diameter less twice the basic form clearance.
            Return Format(dblMajorDiameterMin - 2 * dblFormClearanceBasic, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(464), Description("Tooth thickness of the plug gage.")>
    Public ReadOnly Property Gage_Tooth_Thickness() As String
        Get
            ' The plug's tooth equals the modelled space width, which is set by the gage
            ' selection.
            Return Format(dblSpaceWidth, strDecimals) & LengthUnits
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(455), Description("Span measurement across the spaces to gage over.")>
    Public ReadOnly Property Chordal_Measurement() As String
        Get
            ' The span taken at the modelled space width.
            Return Format(SpanOverSpaces(dblSpaceWidth), strDecimals) & LengthUnits
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(456), Description("Number of teeth the span is measured across.")>
    Public Property Chordal_Measurement_Teeth_to_Gage_Over() As Int32
        Get
            Return intNumberOfTeethtoGageOver
        End Get
        Set(ByVal value As Int32)
            ' Routed through the property so that 0 re-enables automatic k.
            intNumberOfTeethtoGageOver = value
        End Set
    End Property

    <Category("h Inspection"), PropertyOrder(457), Description("Span at the minimum actual space width.")>
    Public ReadOnly Property Chordal_Measurement_Min() As String
        Get
            Return Format(SpanOverSpaces(dblMinActualSpaceWidth), strDecimals) & LengthUnits
        End Get
    End Property

    <Category("h Inspection"), PropertyOrder(458), Description("Span at the maximum actual space width.")>
    Public ReadOnly Property Chordal_Measurement_Max() As String
        Get
            Return Format(SpanOverSpaces(dblMaxActualSpaceWidth), strDecimals) & LengthUnits
        End Get
    End Property

    ''' <summary>Corner clearance at the major diameter of a major diameter fit, a little over the mating chamfer.</summary>
    Function strMaxSplineCornerClearance() As String
        ' Only for a flat root major diameter fit: (0.14 / P + 0.008) inches. For example, P 10
        ' gives 0.0220.
        If Root_and_Fit = RootAndFit.Flat_Root_Major_Diameter_Fit Then Return Format((0.14 / dblDiametralPitch + 0.008) * Inch, "0.0000") & LengthUnits
        Return "N/A"
    End Function

    Function strMinSplineCornerClearance() As String
        ' Prefixed with "/" so it can follow the maximum, e.g. "0.0220/0.0140" at P 10. Other fits
        ' return an empty string.
        If Root_and_Fit = RootAndFit.Flat_Root_Major_Diameter_Fit Then Return "/" & Format((0.1 / dblDiametralPitch + 0.004) * Inch, "0.0000") & LengthUnits
        Return ""
    End Function
#End Region

#Region "Profile"
    ''' <summary>
    ''' One tooth space as x, y pairs, symmetric about the X axis: from the minor circle at +y along
    ''' the involute flank to the major (root) circle, along the root, and back to the minor circle
    ''' at -y. The half-angle of an internal space at radius r is e / d + inv(a) - inv(a_r).
    ''' </summary>
    Public Function GetSpaceProfile(ByVal dblSpace As Double) As Double()
        ' 25 flank points per side and 7 interior root points give 57 points, or 114 doubles.
        Const intFlank As Int32 = 24, intRoot As Int32 = 8
        ' Uses the option-selected minor and major diameters, so the profile follows those
        ' options.
        Dim rMin As Double = dblMinorDiameter / 2, rMaj As Double = dblMajorDiameter / 2
        Dim rp As Double = dblPitchDiameter / 2, rb As Double = dblBaseDiameter / 2
        Dim a As Double = dblPressureAngle * Math.PI / 180
        Dim dblR(intFlank), dblPsi(intFlank) As Double
        For i As Int32 = 0 To intFlank
            ' Radii are spaced evenly from the minor to the major radius.
            Dim r As Double = rMin + (rMaj - rMin) * i / intFlank
            dblR(i) = r
            If Standard = InternationalStandard.SAE Then
                ' SAE flanks are straight: the half-angle is asin(s / 2r). The Min guard stops
                ' Asin getting more than 1 when half the space exceeds r.
                dblPsi(i) = Math.Asin(Math.Min(1, dblSpace / 2 / r))
            Else
                ' Below the base circle r is raised to rb, so the involute angle stays defined. A
                ' negative half-angle is clamped to 0.
                dblPsi(i) = Math.Max(0, dblSpace / (2 * rp) + Inv(a) - Inv(AngleAtRadius(rb, Math.Max(r, rb))))
            End If
        Next
        Dim pts As New List(Of Double)
        For i As Int32 = 0 To intFlank
            ' Upper flank from the minor to the major radius.
            pts.Add(dblR(i) * Math.Cos(dblPsi(i))) : pts.Add(dblR(i) * Math.Sin(dblPsi(i)))
        Next
        For j As Int32 = 1 To intRoot - 1
            ' Sweeps from +psi to −psi at the major radius. j runs from 1 to 7, so t runs from
            ' 0.75 psi to −0.75 psi, and the flank end points close the arc.
            Dim t As Double = dblPsi(intFlank) * (1 - 2 * j / intRoot)
            pts.Add(rMaj * Math.Cos(t)) : pts.Add(rMaj * Math.Sin(t))
        Next
        For i As Int32 = intFlank To 0 Step -1
            ' The lower flank is traced in reverse with y negated, so the outline runs
            ' continuously back to the minor radius.
            pts.Add(dblR(i) * Math.Cos(dblPsi(i))) : pts.Add(-dblR(i) * Math.Sin(dblPsi(i)))
        Next
        Return pts.ToArray
    End Function

    ''' <summary>The modelled tooth space, rebuilt when flagged for recalculation.</summary>
    <Browsable(False)> Public ReadOnly Property myDB() As Double()
        Get
            ' The profile is rebuilt when flagged, when there is no cache, or during model
            ' creation, and the flag is cleared afterwards.
            If Recalculate OrElse m_dblDB Is Nothing OrElse frmGearTrax.blnCreatingModel Then
                m_dblDB = GetSpaceProfile(dblSpaceWidth)
                Recalculate = False
            End If
            Return m_dblDB
        End Get
    End Property
#End Region

#Region "CAD"
    <Browsable(False)> Public ReadOnly Property intTeethToPattern() As Int32
        Get
            Select Case Teeth_To_Pattern
                ' First_10 patterns at most 10. Any unlisted option gives 0.
                Case TeethToPattern.First_10 : Return Math.Min(10, intNumberOfTeeth)
                Case TeethToPattern.All : Return intNumberOfTeeth
                Case Else : Return 0
            End Select
        End Get
    End Property

    ''' <summary>The space outline (spline curve) closed by an arc on the minor circle.</summary>
    <Browsable(False)> Public ReadOnly Property colToothEntities() As Microsoft.VisualBasic.Collection
        Get
            Dim col As New Microsoft.VisualBasic.Collection
            Dim DB() As Double = myDB
            Dim mySpline As New SplineCI
            ' One spline through every point of the cached profile.
            mySpline.DB = DB
            mySpline.Construction = False
            mySpline.Is2d = True
            ' The spline is fixed only when the options ask for a constrained involute sketch.
            mySpline.Restraint(0) = If(Default1.objOptions.Constrain_Involute_Sketch, EntitiesCI.Restraints.Fixed, EntitiesCI.Restraints.None)
            col.Add(mySpline)
            Dim myArc As New ArcByCSECI
            ' The arc runs from the last point (lower flank at the minor radius) to the first
            ' point (upper flank) about the origin, closing the outline along the minor circle.
            myArc.Xs = DB(DB.Length - 2) : myArc.Ys = DB(DB.Length - 1)
            myArc.Xe = DB(0) : myArc.Ye = DB(1)
            myArc.Xc = 0 : myArc.Yc = 0
            myArc.Direction = 1
            myArc.Orientation(0) = EntitiesCI.DimensionOrient.Concentric
            myArc.DimensionPartner(0) = 0
            col.Add(myArc)
            Return col
        End Get
    End Property

    ''' <summary>Pitch and form circles as construction geometry.</summary>
    <Browsable(False)> Public ReadOnly Property colAuxiliarySketch() As Microsoft.VisualBasic.Collection
        Get
            ' SAE gets no auxiliary sketch at all, and Nothing is returned.
            If Standard = InternationalStandard.SAE Then Return Nothing
            Dim col As New Microsoft.VisualBasic.Collection
            For Each dblD As Double In New Double() {dblPitchDiameter, dblFormDiameter}
                Dim myCircle As New CircleCI
                myCircle.Xc = 0 : myCircle.Yc = 0 : myCircle.Zc = 0
                myCircle.Diameter = dblD
                myCircle.Construction = True
                ' The first circle is named PitchDiameter and the second FormDiameter, chosen by
                ' the current collection count.
                myCircle.DimensionName(0) = If(col.Count = 0, "PitchDiameter", "FormDiameter")
                myCircle.Orientation(0) = EntitiesCI.DimensionOrient.Diameter
                ' Dimension text is placed at y = d for the first circle and y = d / 2 for the
                ' second.
                myCircle.DimX(0) = dblPitchDiameter : myCircle.DimY(0) = dblPitchDiameter * (1 - 0.5 * col.Count)
                col.Add(myCircle)
            Next
            Return col
        End Get
    End Property

    ''' <summary>
    ''' The internal spline: a ring from the minor diameter to the blank diameter, revolved, with the
    ''' tooth spaces cut through and patterned. A go/no-go plug gage is a core at the major diameter
    ''' less the form clearance, with teeth of the gage's space width bossed on it.
    ''' </summary>
    Public ReadOnly Property PartCAD(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            ' Any selection other than NotCreatingGoNoGo builds a gage.
            Dim blnGage As Boolean = Spline_Gages_INT <> CADCreatingGoNoGo.NotCreatingGoNoGo
            Dim myPart As New PartFeaturesALL With {.Units = Inch, .PartName = If(blnGage, Spline_Gages_INT.ToString, strName)}
            Dim myAxis As New LineCI
            Dim dblWidth As Double = dblFaceWidth
            If blnGage Then
                ' Gage width: the larger of d / 4 and 0.25 inch in part units. For example, d 2
                ' gives 0.5.
                dblWidth = Math.Max(dblPitchDiameter / 4, 0.25 * Inch)
                ' The outer value passed is the minor radius plus 5% of the radial depth from
                ' minor to major, with 0 as the inner value.
                myPart.SketchRevolveBase.SketchCI.Entities = SplineExternal.RectangleLines(-dblWidth / 2, dblWidth / 2, 0, dblMinorDiameter / 2 + (dblMajorDiameter - dblMinorDiameter) * 0.05)
            Else
                ' Axial extent ±width / 2, radially from the minor to the blank radius.
                myPart.SketchRevolveBase.SketchCI.Entities = SplineExternal.RectangleLines(-dblWidth / 2, dblWidth / 2, dblMinorDiameter / 2, dblBlankDiameter / 2)
            End If
            myPart.SketchRevolveBase.Name = myPart.PartName
            ' The revolve axis is the fixed construction line along X through the origin.
            myAxis.Xs = 0 : myAxis.Ys = 0 : myAxis.Xe = 1 : myAxis.Ye = 0
            myAxis.Restraint(0) = EntitiesCI.Restraints.Fixed
            myAxis.Construction = True
            myPart.SketchRevolveBase.Axis = myAxis
            myPart.SketchRevolveBase.Degrees = 360
            myPart.SketchRevolveBase.IsCut = False
            myPart.SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            myPart.SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName

            myPart.SketchExtrudeTooth.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            ' Extruded half the width each way, so the teeth span the whole face.
            myPart.SketchExtrudeTooth.Depth1 = dblWidth / 2
            myPart.SketchExtrudeTooth.Depth2 = dblWidth / 2
            ' The spline cuts its spaces, while a gage adds its teeth as a boss.
            myPart.SketchExtrudeTooth.IsCut = Not blnGage
            myPart.SketchExtrudeTooth.intSideSE = 1
            myPart.SketchExtrudeTooth.SketchCI.Entities = colToothEntities
            myPart.SketchExtrudeTooth.SketchCI.SketchName = "SketchTooth" & strName
            myPart.SketchExtrudeTooth.Name = If(blnGage, "ToothExtrudeBoss", "ToothExtrudeCut") & strName

            myPart.Pattern.Name = "Pattern" & strName
            ' The repeat angle is 2π / z. For example, 20 teeth gives 0.314 rad (18°).
            myPart.Pattern.RepeatIncrement = 2 * Math.PI / intNumberOfTeeth
            myPart.Pattern.dblPatternRadius = dblPitchDiameter / 2
            myPart.Pattern.PatternType = EntitiesCI.PatternType.Circular
            myPart.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
            ' 0 when the option is neither First_10 nor All.
            myPart.Pattern.TeethToPattern = CShort(intTeethToPattern)

            myPart.AuxiliarySketch.SketchCI.Entities = colAuxiliarySketch
            myPart.AuxiliarySketch.SketchCI.SketchName = "AuxiliarySketch" & strName
            myPart.AuxiliarySketch.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            ' Both depths are 0.
            myPart.AuxiliarySketch.Depth1 = 0
            myPart.AuxiliarySketch.Depth2 = 0
            Return myPart
        End Get
    End Property
#End Region

    ''' <summary>Tooth width to nominal diameter ratio of SAE straight sided splines.</summary>
    Friend Shared Function SAEToothRatio(ByVal intTeeth As Int32) As Double
        ' Used for the SAE basic space width. Under SAE the tooth count getter allows only 4, 6,
        ' 10 and 16, so Else covers 16.
        Select Case intTeeth
            Case 4 : Return 0.241
            Case 6 : Return 0.25
            Case 10 : Return 0.156
            Case Else : Return 0.098
        End Select
    End Function

End Class
