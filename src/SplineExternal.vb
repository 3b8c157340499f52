' Computes the geometry and tooth-thickness limits of an external spline for several spline
' standards, branching nearly every getter on Standard. Teeth count and diametral pitch are the
' root values: pitch diameter, module, circular pitch, base diameter and addendum are all derived
' from them on each read. The effective and actual tooth-thickness properties feed one another
' (minimum actual reads maximum effective, minimum effective reads minimum actual or maximum
' effective), and dblToothThickness picks one of them according to the gage being modelled. Many
' getters write their result back into backing fields or into Me.Item warning slots, so reading a
' property has side effects; when no tolerance class or deviation is selected, the stored user-set
' values are returned instead.
<Serializable()> Partial Public Class SplineExternal
    Inherits SplineInherit

#Region "Private Variables"

    ''' <summary>
    ''' Stored chordal (span) measurement written by the dblChordalMeasurement setter.
    ''' </summary>
    Private m_dblChordalMeasurement As Double
    Private m_dblAddendum As Double
    Private m_dblMinActualToothThickness As Double
    Private m_dblMaxEffectiveToothThickness As Double
    Private m_dblMinEffectiveToothThickness As Double
    Private m_dblMaxActualToothThickness As Double
    ''' <summary>
    ''' Manual teeth-to-gage-over count; zero means the automatic count is used.
    ''' </summary>
    Private m_intNumberOfTeethtoGageOver As Int16
    ''' <summary>
    ''' Backing array for the tooth tip radius, which lives at index 1; it must be allocated before
    ''' dblToothTipRadius is read or written.
    ''' </summary>
    Private m_dblStream() As Double

#End Region

#Region "Public properties"

#Region "Addendum Coefficient"
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblAddendumCoef() As Double
        Get
            ' The coefficient is written into m_dblAddendumCoef so that the dblDiametralPitch
            ' setter, which reads the field directly, uses the most recently computed value.
            If Standard = InternationalStandard.SAE Then
                m_dblAddendumCoef = 0.5
            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 OrElse Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                ' Bands use 30.01 and 37.51 so 30 and 37.5 degree angles fall into the lower band
                ' despite floating-point noise; for example 37.5 gives 0.45 and 45 gives 0.4.
                Select Case dblPressureAngle
                    Case Is <= 30.01
                        m_dblAddendumCoef = 0.5
                    Case Is <= 37.51
                        m_dblAddendumCoef = 0.45
                    Case Else
                        m_dblAddendumCoef = 0.4
                End Select
            ElseIf Standard = InternationalStandard.DIN_5480 Then
                m_dblAddendumCoef = 0.45
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                Select Case dblPressureAngle
                    Case Is <= 30.01
                        ' For any fit value other than Close, Major or Sloppy, no assignment
                        ' happens and the previously stored coefficient is returned unchanged.
                        Select Case intFit
                            Case enumFit.Close
                                m_dblAddendumCoef = 0.5
                            Case enumFit.Major
                                m_dblAddendumCoef = 0.5
                            Case enumFit.Sloppy
                                m_dblAddendumCoef = 0.5
                        End Select
                    Case Is <= 37.51
                        m_dblAddendumCoef = 0.45
                    Case Else
                        m_dblAddendumCoef = 0.4
                End Select
            End If
            Return m_dblAddendumCoef
        End Get
    End Property

#End Region

#Region "Involute Profile"
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property myDB() As Double()
        Get
            ' The profile array is rebuilt when it is missing, has fewer than 10 entries, or
            ' Recalculate has been set elsewhere.
            If Not m_dblDB Is Nothing Then
                If m_dblDB.Length < 10 Then
                    Recalculate = True
                End If
            Else
                Recalculate = True
            End If
            ' While a model is being created the array is rebuilt on every read, regardless of the
            ' Recalculate flag, and the last argument passed to CreateToothArray is False instead
            ' of True.
            If frmGearTrax.blnCreatingModel = False Then
                If Recalculate Then
                    If Standard = InternationalStandard.SAE Then
                        CreateToothArraySAE(Me, m_dblDB)
                    Else
                        CreateToothArray(Me, m_dblDB, False, 0, 0, False, False, True)
                    End If
                End If
            Else
                If Standard = InternationalStandard.SAE Then
                    CreateToothArraySAE(Me, m_dblDB)
                Else
                    CreateToothArray(Me, m_dblDB, False, 0, 0, False, False, False)
                End If
            End If

            ' Clearing the flag here lets later reads reuse the cached array until something sets
            ' Recalculate again.
            Recalculate = False
            Return m_dblDB
        End Get
    End Property

#End Region

#Region "Number of Teeth"
    <System.ComponentModel.Browsable(False)>
    Public Property intNumberOfTeeth() As Int32
        Get
            ' The getter overwrites the stored count when it is invalid for the standard: SAE
            ' allows only 4, 6, 10 or 16 and falls back to 10; DIN 5482 allows 8 to 44 except 11
            ' and falls back to 16. For example, 12 teeth under SAE becomes 10.
            If Standard = InternationalStandard.SAE Then
                If m_intNumberofTeeth <> 4 And m_intNumberofTeeth <> 6 And m_intNumberofTeeth <> 10 And m_intNumberofTeeth <> 16 Then
                    m_intNumberofTeeth = 10
                End If
            ElseIf Standard = InternationalStandard.DIN_5482 Then
                If m_intNumberofTeeth < 8 Or m_intNumberofTeeth > 44 Or m_intNumberofTeeth = 11 Then
                    m_intNumberofTeeth = 16
                End If
            End If
            Return m_intNumberofTeeth
        End Get
        Set(ByVal value As Int32)
            ' Values outside 1 to 999 are ignored silently and the previous count is kept.
            If value < 1000 And value > 0 Then
                m_intNumberofTeeth = value
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property intTeethToPattern() As Int32
        Get
            ' First_10 caps the count at ten: 16 teeth gives 10, 6 teeth gives 6.
            Select Case Teeth_To_Pattern
                Case SplineInherit.TeethToPattern.First_10
                    If intNumberOfTeeth < 10 Then
                        Return intNumberOfTeeth
                    Else
                        Return 10
                    End If
                Case SplineInherit.TeethToPattern.All
                    Return intNumberOfTeeth
                Case SplineInherit.TeethToPattern.None
                    Return 0
                Case Else
                    Return 0
            End Select
        End Get
    End Property
#End Region

#Region "Pitch Diameter -  displayed only, no properties window"

    <System.ComponentModel.Browsable(False)>
    Public Property dblPitchDiameter() As Double
        Get
            ' Pitch diameter is teeth divided by diametral pitch, scaled by Inch; for example 20
            ' teeth at pitch 10 gives 2 times Inch.
            Return intNumberOfTeeth / dblDiametralPitch * Inch
        End Get
        Set(ByVal value As Double)
            ' Setting the diameter changes the diametral pitch, using the current teeth count,
            ' instead of storing a diameter.
            dblDiametralPitch = intNumberOfTeeth / value * Inch
        End Set
    End Property

#End Region

#Region "Pressure Angle"
    <System.ComponentModel.Browsable(False)>
    Public Property dblPressureAngle() As Double
        Get
            ' DIN 5482 forces 30 degrees and writes it to the backing field on every read.
            If Standard = InternationalStandard.DIN_5482 Then
                m_dblPressureAngle = 30
            End If
            Return m_dblPressureAngle
        End Get
        Set(ByVal value As Double)
            ' Only angles strictly between 12 and 50 degrees are accepted; others are dropped
            ' without error.
            If value > 12 And value < 50 Then
                m_dblPressureAngle = value
            End If
        End Set
    End Property

#End Region

#Region "Base Diameter - displayed only, no properties window"
    <System.ComponentModel.Browsable(False)>
    Public Property dblBaseDiameter() As Double
        Get
            ' Base diameter is pitch diameter times the cosine of the pressure angle; for example
            ' 2.0 at 30 degrees gives about 1.732.
            Return dblPitchDiameter * Math.Cos(dblPressureAngle * Formulas.Deg2Rad)
        End Get
        Set(ByVal value As Double)
            ' The inverse divides by the cosine and routes through dblPitchDiameter, so the stored
            ' result is a new diametral pitch.
            dblPitchDiameter = value / Math.Cos(dblPressureAngle * Formulas.Deg2Rad)
        End Set
    End Property
#End Region

#Region "Deviation Tolerances By PD or Module"
    ''' <summary>
    ''' Returns a diameter-based tolerance unit in mm for the ANSI module and JIS standards, and 0
    ''' for all others.
    ''' </summary>
    Protected Function GetTolerancebyPDModule(ByVal d As Double) As Double
        If Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
            ' For example d = 125 mm gives 0.45 * 5 + 0.125 = 2.375; at the 500 mm boundary the
            ' cube-root form gives about 4.07, while just above it the linear form gives about
            ' 4.1.
            If d <= 500 Then
                'Function returns in mm
                'For Diameters less than 500 mm
                GetTolerancebyPDModule = 0.45 * d ^ (1 / 3) + 0.001 * d
            Else
                ' Above 500 mm the linear formula 0.004 * d + 2.1 is used instead of the cube-root
                ' form.
                GetTolerancebyPDModule = 0.004 * d + 2.1
            End If
        ElseIf Standard = InternationalStandard.JIS_B_1603 Then
            If d <= 500 Then
                'Function returns in mm
                'For Diameters less than 500 mm
                GetTolerancebyPDModule = 0.45 * d ^ (1 / 3) + 0.001 * d
            Else
                GetTolerancebyPDModule = 0.004 * d + 2.1
            End If
        Else
            GetTolerancebyPDModule = 0
        End If
    End Function

#End Region

#Region "Addendum"
    <System.ComponentModel.Browsable(False)>
    Public Property dblAddendum() As Double
        Get
            'Addendum is the distance from the pitch diameter to the major diameter of the spline
            If Standard = InternationalStandard.DIN_5480 Then
                ' DIN 5480 without a deviation class returns the stored user-set addendum;
                ' otherwise addendum is module times the coefficient plus the addendum
                ' modification.
                If Deviation = enmTolerance_Position.No_Class Then
                    Return m_dblAddendum
                Else
                    m_dblAddendum = dblModule * dblAddendumCoef + dblAddendumModification
                End If
            ElseIf Standard = InternationalStandard.DIN_5482 Then
                ' DIN 5482 takes half the difference between the maximum major diameter and the
                ' pitch diameter.
                m_dblAddendum = (dblMajorDiameterMax - dblPitchDiameter) / 2
            Else
                ' For the remaining standards, having no tolerance class means the value set
                ' through the setter is returned untouched.
                If Tolerance_Class = enumTolerance_Class.No_Class Then
                    Return m_dblAddendum
                End If

                ' With coefficient 0.5, pitch 10 and a modification coefficient of 0, this gives
                ' 0.05 times Inch.
                If Standard = InternationalStandard.SAE OrElse Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                    'Addendum = AddendumCoef / diametralpitch
                    m_dblAddendum = (dblAddendumCoef / dblDiametralPitch + dblAddendumCoef * dblAddModCoef / dblDiametralPitch) * Inch
                ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                    ' Computed in mm from the module, then converted to inch-based units through
                    ' 25.4 and Inch.
                    m_dblAddendum = dblModule * dblAddendumCoef + 1 * dblAddModCoef * dblModule
                    m_dblAddendum = m_dblAddendum * Inch / 25.4
                ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                    m_dblAddendum = (dblModule * dblAddendumCoef + 1 * dblAddModCoef * dblModule) * (Inch / 25.4)
                End If
            End If
            Return m_dblAddendum
        End Get
        Set(ByVal value As Double)
            m_dblAddendum = value
        End Set
    End Property

#End Region

#Region "Chordal Measurement"

    ''' <summary>
    ''' The getter always recomputes the span from current geometry through GetSpanMeasurements and
    ''' does not read m_dblChordalMeasurement.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property dblChordalMeasurement() As Double
        Get
            'return the chordal measurement over the number of teeth to gage over
            Return GetSpanMeasurements(dblPitchDiameter, dblMajorDiameter, dblAddendum, dblBaseDiameter, dblPressureAngle, dblDiametralPitch, intNumberOfTeeth, 0, dblToothThickness, dblFaceWidth, intNumberOfTeethtoGageOver, True)
        End Get
        Set(ByVal value As Double)
            'Chordal Measurement = SpanMeasure
            m_dblChordalMeasurement = value
        End Set
    End Property

#End Region

#Region "Number Of Teeth To Gage Over"

    <System.ComponentModel.Browsable(False)>
    Public Property intNumberOfTeethtoGageOver() As Int32
        Get
            'If the Number of teeth to gage over is not overridden by user, then use default
            If blnUseAutoChordal Or m_intNumberOfTeethtoGageOver = 0 Then
                ' Both DIN standards use the DIN 5480 span-count routine; all other standards use
                ' GetChordalNumberOfTeeth, driven by pressure angle and teeth.
                If Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then
                    'determine the number of teeth to dimension over using DIN 5480
                    Return GetChordalNumberOfTeethDIN5480(dblModule, dblDINReferenceDiameter, intNumberOfTeeth)
                Else
                    'determine the number of teeth to span using AGMA D6-03, Table 18
                    Return GetChordalNumberOfTeeth(dblPressureAngle, intNumberOfTeeth)
                End If
            Else
                Return m_intNumberOfTeethtoGageOver
            End If
        End Get
        Set(ByVal value As Int32)
            m_intNumberOfTeethtoGageOver = value
            ' Any explicit assignment turns off auto mode so the manual count is returned from
            ' then on.
            blnUseAutoChordal = False
        End Set
    End Property

#End Region

#Region "Number of Teeth between Ball Contact   = N.Go-No.Go Areas"
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property intNumberOfTeethGoNoGoSector() As Int32
        Get
            Dim N As Int32
            N = intNumberOfTeeth
            ' Bands of teeth count choose how many teeth lie in each go/no-go sector; for example
            ' 24 teeth gives 2 and 50 teeth gives 4.
            If N < 6 Then
                Return 1
            ElseIf N < 31 Then
                Return 2
            ElseIf N < 45 Then
                Return 3
            ElseIf N < 59 Then
                Return 4
            ElseIf N < 73 Then
                Return 5
            ElseIf N < 87 Then
                Return 6
            Else
                Return 7
            End If
        End Get
    End Property

#End Region

#Region "Effective Variation"

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblEffectiveVariationIntModule(ByVal my_Class As Integer) As Double
        Get
            Dim dblFp As Double
            Dim dblFF2 As Double
            Dim dblfH As Double
            ' The three variations come back in microns for the given class; classes outside 4 to
            ' 7 give 0 for index and profile variation.
            dblFp = GetTotalIndexVariationModule(my_Class)
            dblFF2 = GetTotalProfileVariationModule(my_Class)
            dblfH = GetLeadVariationModule(my_Class)
            'variations are in microns
            'Convert to mm before returning
            Return (0.6 * Math.Sqrt(dblFp ^ 2 + dblFF2 ^ 2 + dblfH ^ 2)) * 0.001
        End Get
    End Property

#End Region

#Region "Form Clearance"

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblFormClearance() As Double
        Get
            If Standard = InternationalStandard.SAE Then
                ' A zero pitch diameter short-circuits to 0 before the clamp below would raise it
                ' to the minimum.
                If dblPitchDiameter = 0 Then Return 0
                ' The value is computed in inches as a thousandth of the pitch diameter, clamped
                ' to 0.002 to 0.01 inch, then rescaled by Inch; a 5 inch diameter gives 0.005, a 1
                ' inch diameter is raised to 0.002.
                dblFormClearance = 0.001 * dblPitchDiameter / Inch
                If dblFormClearance < 0.002 Then dblFormClearance = 0.002
                If dblFormClearance > 0.01 Then dblFormClearance = 0.01
                ' The result is held in the property-name variable and returned implicitly when
                ' the getter ends.
                dblFormClearance = dblFormClearance * Inch
            Else
                ' Non-SAE standards use a tenth of the module.
                Return dblModule * 0.1
            End If
        End Get
    End Property

#End Region

#Region "Basic Tooth thickness or Space width - these properties are calculated, not selected"

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblBasicToothThickness() As Double
        Get
            'circle pitch is the sum of one space and tooth in inches
            'AGMA D6-03, sect6.2.2 
            If Standard = InternationalStandard.SAE Then
                ' SAE basic tooth thickness is half the circular pitch.
                Return dblCirclePitch / 2
            ElseIf Standard = InternationalStandard.DIN_5480 Then
                Return dblDinBasicToothThickness
            Else
                ' Other standards use half the module-based circular pitch in mm, converted to
                ' inch-based units.
                Return Math.PI / 2 * dblModule * Inch / 25.4
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblSpaceWidthBasic() As Double
        'Basic Space Width, not an entered value, a calculated value
        Get
            'Basic Space Width is the nominal space width with zero tolerances
            'AGMA D6-03, sect6.2.2 
            If Standard = InternationalStandard.SAE Then
                Select Case dblPressureAngle
                    ' The 30 degree case is half the circular pitch; for pitch 10 this is about
                    ' 0.1571 times Inch.
                    Case Is <= 30.01
                        'AGMA D6-03, eq 9
                        Return Math.PI / (dblDiametralPitch * 2) * Inch
                    ' The constant equals pi/2 + 0.1, so the space width grows with the
                    ' pressure-angle band.
                    Case Is <= 37.51
                        'AGMA D6-03, eq 10
                        Return 1.6707963267948966 / dblDiametralPitch * Inch
                    ' The constant equals pi/2 + 0.2.
                    Case Else
                        'AGMA D6-03, eq 11
                        Return 1.7707963267948965 / dblDiametralPitch * Inch
                End Select
            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                'Make Sure we return in inch standard only
                Return Math.PI / 2 * dblModule * Inch / 25.4
            ElseIf Standard = InternationalStandard.DIN_5480 Then
                'Make Sure we return in inch standard only
                Return Math.PI / 2 * dblModule * Inch / 25.4
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                'Make Sure we return in inch standard only
                Return Math.PI / 2 * dblModule * Inch / 25.4
            Else
                ' DIN 5482 and any other standard not listed get 0.
                Return 0
            End If
        End Get
    End Property

#End Region

#Region "Stub pitch"
    <System.ComponentModel.Browsable(False)>
    Public Property dblStubPitch() As Double
        Get
            ' Stub pitch is read as twice the diametral pitch, for example 20 for pitch 10.
            Return dblDiametralPitch * 2
        End Get
        Set(ByVal value As Double)
            m_dblStubPitch = value
        End Set
    End Property

#End Region

#Region "Total Variations"
    ''' <summary>
    ''' Fp grows with the square root of Sp, the half-circumference of the pitch circle in mm; for
    ''' module 2 and 20 teeth Sp is about 62.83, and class 5 gives 3.55 * 7.93 + 9, about 37.1
    ''' microns.
    ''' </summary>
    Public ReadOnly Property GetTotalIndexVariationModule(ByVal my_Class As Integer) As Double
        Get
            'Fp
            'AGMA D6-03, Table 6
            'Arc distance on Pitch Circle - module is always in mm
            Dim Sp As Double
            Dim Fp As Double
            Sp = dblModule * intNumberOfTeeth * Math.PI / 2

            ' Only classes 4 to 7 have formulas; any other class yields 0.
            Select Case my_Class
                Case 4
                    Fp = 2.5 * Math.Sqrt(Sp) + 6.3
                Case 5
                    Fp = 3.55 * Math.Sqrt(Sp) + 9
                Case 6
                    Fp = 5 * Math.Sqrt(Sp) + 12.5
                Case 7
                    Fp = 7.1 * Math.Sqrt(Sp) + 18
                Case Else
                    Fp = 0
            End Select
            Return Fp
        End Get
    End Property
    ''' <summary>
    ''' Profile variation scales a factor m + 0.0125 * m * z by class; module 2 with 20 teeth gives
    ''' a factor of 2.5, and class 5 then gives 22.25 microns.
    ''' </summary>
    Public ReadOnly Property GetTotalProfileVariationModule(ByVal my_Class As Integer) As Double
        Get
            Dim ClassToleranceFactor As Double
            ClassToleranceFactor = dblModule + 0.0125 * dblModule * intNumberOfTeeth
            Select Case my_Class
                Case 4
                    GetTotalProfileVariationModule = 1.6 * ClassToleranceFactor + 10
                Case 5
                    GetTotalProfileVariationModule = 2.5 * ClassToleranceFactor + 16
                Case 6
                    GetTotalProfileVariationModule = 4 * ClassToleranceFactor + 25
                Case 7
                    GetTotalProfileVariationModule = 6.3 * ClassToleranceFactor + 40
                Case Else
                    GetTotalProfileVariationModule = 0
            End Select
        End Get
    End Property
#End Region

#Region "Working Depth"
    <System.ComponentModel.Browsable(False)>
    Protected ReadOnly Property dblHs() As Double
        Get
            'Working depth for pressure angles up to 30 degrees is given by:
            'Hs = 0.6 * Module
            Select Case dblPressureAngle
                ' For angles up to 30.01 degrees, a fit other than the three listed leaves the
                ' inner Select without returning and reaches the final Return 0.
                Case Is <= 30.01
                    Select Case intFit
                        Case enumFit.Close
                            Return 0.6 * dblModule
                        Case enumFit.Major
                            Return 0.6 * dblModule
                        Case enumFit.Sloppy
                            Return 0.6 * dblModule
                    End Select
                Case Is <= 37.51
                    ' Above 30 degrees the depth no longer depends on the fit.
                    Return 0.55 * dblModule
                Case Else
                    Return 0.5 * dblModule
            End Select
            Return 0
        End Get
    End Property
#End Region

#Region "Center Distances"
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblCenterDistance(ByVal Index As Int16) As Double
        Get
            ' Returns 0 for every index.
            Return 0
        End Get
    End Property

#End Region

#Region "Dimensions"

#Region "Diametral Pitch"
    <System.ComponentModel.Browsable(False)>
    Public Property dblDiametralPitch() As Double
        Get
            'Diametral pitch is the measurement of tooth relative to the gear diameter at the pitch circle, AGMA.
            If Standard = InternationalStandard.DIN_5482 Then
                ' DIN 5482 derives the pitch from teeth-count bands; through dblModule these
                ' correspond to modules of 1.6, 1.75, 1.9, 2, 2.1 and 2.25 mm, for example 12.7
                ' gives 25.4 / 12.7 = 2.
                Select Case intNumberOfTeeth
                    Case Is <= 14
                        m_dblDiametralPitch = 15.874999999999998
                    Case Is <= 18
                        m_dblDiametralPitch = 14.514285714285714
                    Case Is <= 21
                        m_dblDiametralPitch = 13.368421052631579
                    Case Is <= 28
                        m_dblDiametralPitch = 12.7
                    Case Is <= 36
                        m_dblDiametralPitch = 12.095238095238095
                    Case Is <= 44
                        m_dblDiametralPitch = 11.288888888888888
                    Case Else
                        m_dblDiametralPitch = 99
                End Select
            End If

            Return m_dblDiametralPitch
        End Get
        Set(ByVal dblPitch As Double)
            'Diametral Pitch = Number of Teeth / Pitch diameter in inches
            If dblPitch > 0 Then
                ' Non-positive pitches are ignored; a valid pitch also updates the stub pitch
                ' using the last addendum coefficient stored in the field.
                m_dblDiametralPitch = dblPitch
                m_dblStubPitch = m_dblDiametralPitch / m_dblAddendumCoef
            End If
        End Set
    End Property

#End Region

#Region "Circle Pitch - displayed only, no properties window"
    <System.ComponentModel.Browsable(False)>
    Public Property dblCirclePitch() As Double
        Get
            'Circular Pitch is the distance between similar surfaces of adjacent teeth measured on the pitch circle
            Return Math.PI / dblDiametralPitch * Inch
        End Get
        Set(ByVal value As Double)
            ' The inverse of the getter: setting circular pitch stores a diametral pitch of pi
            ' divided by it, scaled by Inch.
            dblDiametralPitch = Math.PI / value * Inch
        End Set
    End Property

#End Region

#Region "Module "
    '	Module of a gear tooth is the ratio pitch diameter in mm to the number of Teeth
    '	Module = mm PD / Number of Teeth
    '	Module = 25.4 / diametral pitch
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblModule() As Double
        Get
            'index of the module warning message
            Dim intHs As Int16 = 30

            ' Module is 25.4 divided by the diametral pitch, computed on every read; for DIN 5480
            ' the read also updates warning slot 30 in Me.Item.
            If Standard = InternationalStandard.DIN_5480 Then
                ' Rounding to four decimals and narrowing to Single lets pitches such as 12.7
                ' match 2.0 exactly; pitch 10 gives 2.54, which is not in the list and sets the
                ' warning.
                Dim sngModule As Single = CSng(Math.Round(25.4 / dblDiametralPitch, 4))
                'compare the module to the list of common module values
                '(0.5,0.6,0.75,0.8,1,1.25,1.5,1.75,2,2.5,3,4,5,6,8,10)
                If sngModule = 0.5F OrElse sngModule = 0.6F OrElse sngModule = 0.75F OrElse sngModule = 0.8F OrElse sngModule = 1.0F OrElse sngModule = 1.25F OrElse sngModule = 1.5F OrElse sngModule = 1.75F OrElse sngModule = 2.0F OrElse sngModule = 2.5F OrElse sngModule = 3.0F OrElse sngModule = 4.0F OrElse sngModule = 5.0F OrElse sngModule = 6.0F OrElse sngModule = 8.0F OrElse sngModule = 10.0F Then
                    Me.Item(intHs) = ""
                Else
                    Me.Item(intHs) = "The Module is not a standard increment."
                End If
            Else
                'Clear warning or errors
                Me.Item(intHs) = ""
            End If

            Return 25.4 / dblDiametralPitch
        End Get
        'Module is derived from the diametral pitch and has no write property
    End Property

#End Region

    Function strMaxSplineChamfer() As String
        ' Chamfer limits apply only to SAE flat-root major-diameter fits; at pitch 10 the maximum
        ' is 0.014 + 0.006 = 0.020 times Inch.
        If Standard = InternationalStandard.SAE AndAlso Root_and_Fit = SplineInherit.RootAndFit.Flat_Root_Major_Diameter_Fit Then
            Return Format((0.14 / dblDiametralPitch + 0.006) * Inch, "0.0000") & LengthUnits
        Else
            Return "N/A"
        End If
    End Function
    Function strMinSplineChamfer() As String
        ' At pitch 10 the minimum is 0.010 + 0.002 = 0.012 times Inch; the text begins with a
        ' slash, and outside the SAE flat-root case it is an empty string rather than N/A.
        If Standard = InternationalStandard.SAE AndAlso Root_and_Fit = SplineInherit.RootAndFit.Flat_Root_Major_Diameter_Fit Then
            Return "/" & Format((0.1 / dblDiametralPitch + 0.002) * Inch, "0.0000") & LengthUnits
        Else
            Return ""
        End If
    End Function

#End Region

#Region "Tooth Thickness Basic For Each Standard"

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblToothThickness() As Double
        Get
            ' The thickness used for modelling depends on which gage, if any, is being created:
            ' the Go ring uses maximum effective, the NotGo composite ring minimum effective, and
            ' the NotGo sector ring minimum actual.
            Select Case Spline_Gages_EXT
                Case CADCreatingGoNoGo.NotCreatingGoNoGo
                    ' When no gage is being created the user option chooses average, maximum or
                    ' minimum actual thickness; any other option value leaves the Select and the
                    ' getter returns the default 0.
                    Select Case Default1.objOptions.Component_Creation_External_Tooth_Thickness
                        Case Options.MMCext.Use_Average_Actual_Tooth_Thickness
                            '   Actual_Tooth_Thickness=(Minimum_Actual_Tooth_Thickness+Maximum_Actual_Tooth_Thickness)/2
                            Return (dblMinActualToothThickness + dblMaxActualToothThickness) / 2

                        Case Options.MMCext.Use_Maximum_Actual_Tooth_Thickness
                            Return dblMaxActualToothThickness

                        Case Options.MMCext.Use_Minimum_Actual_Tooth_Thickness
                            Return dblMinActualToothThickness
                    End Select

                Case CADCreatingGoNoGo.Go_Composite_Ring_Gage
                    Return dblMaxEffectiveToothThickness

                Case CADCreatingGoNoGo.NotGo_Composite_Ring_Gage
                    Return dblMinEffectiveToothThickness

                Case CADCreatingGoNoGo.NotGo_Sector_Ring_Gage
                    Return dblMinActualToothThickness

                Case Else
                    Return 0
            End Select

        End Get
    End Property

#End Region

#Region "Tooth Tip Radius"
    <System.ComponentModel.Browsable(False)>
    Public Property dblToothTipRadius() As Double
        Get
            ' Index 1 of the backing array holds the radius, so the array needs at least two
            ' elements.
            Return m_dblStream(1)
        End Get
        Set(ByVal value As Double)
            m_dblStream(1) = value
        End Set
    End Property
    <System.ComponentModel.Category("g Tooth Form"),
    GearTrax.OrderedPropertyGrid.PropertyOrder(71),
    System.ComponentModel.Description("Tooth Tip Radius defines the radius on the tip of the tooth.")>
    Public Property Tooth_Tip_Radius() As String
        Get
            ' Formats the stored radius with the current decimal pattern and length-unit suffix
            ' for display.
            Return Format(dblToothTipRadius, strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            Dim tmp As Double, blnValid As Boolean
            ' Parses text with units into tmp; invalid input leaves the stored radius unchanged.
            Default1.ExtractLinearValue(value, tmp, 4, LengthUnits, blnValid)
            If blnValid Then
                dblToothTipRadius = tmp
            End If
        End Set
    End Property

#End Region

#Region "DIN Basic Tooth thickness"
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblDinBasicToothThickness() As Double
        'DIN 5482 defines basic tooth thickness for each number of teeth
        'DIN 5480 basic tooth thickness is calculated
        Get
            ' DIN 5482 looks up a fixed thickness per teeth count; counts not in the table,
            ' including 11, return 0.
            If Standard = InternationalStandard.DIN_5482 Then
                Select Case intNumberOfTeeth
                    Case Is = 8
                        Return 3.09
                    Case Is = 9
                        Return 3.321
                    Case Is = 10
                        Return 2.975
                    Case Is = 12
                        Return 2.282
                    Case Is = 13
                        Return 2.513
                    Case Is = 14
                        Return 3.148
                    Case Is = 15
                        Return 3.098
                    Case Is = 16
                        Return 3.127
                    Case Is = 17
                        Return 2.867
                    Case Is = 18
                        Return 3.53
                    Case Is = 19
                        Return 2.985
                    Case Is = 20
                        Return 3.042
                    Case Is = 21
                        Return 3.1
                    Case Is = 22
                        Return 2.933
                    Case Is = 23
                        Return 3.28
                    Case Is = 24
                        Return 2.933
                    Case Is = 25
                        Return 2.875
                    Case Is = 26
                        Return 3.164
                    Case Is = 27
                        Return 3.741
                    Case Is = 28
                        Return 4.03
                    Case Is = 29
                        Return 2.797
                    Case Is = 30
                        Return 3.317
                    Case Is = 31
                        Return 3.259
                    Case Is = 32
                        Return 3.201
                    Case Is = 33
                        Return 3.144
                    Case Is = 34
                        Return 3.663
                    Case Is = 35
                        Return 4.183
                    Case Is = 36
                        Return 4.125
                    Case Is = 37
                        Return 0.734
                    Case Is = 38
                        Return 1.167
                    Case Is = 39
                        Return 1.6
                    Case Is = 40
                        Return 1.456
                    Case Is = 41
                        Return 1.311
                    Case Is = 42
                        Return 1.744
                    Case Is = 43
                        Return 2.177
                    Case Is = 44
                        Return 2.033
                    Case Else
                        Return 0
                End Select
            Else
                'calculate basic tooth thickness for DIN 5480
                Return dblModule * Math.PI / 2 + 2 * dblAddModCoef * dblModule * Math.Tan(dblPressureAngle * Formulas.Deg2Rad)
            End If
        End Get
    End Property

#End Region

#Region "Minimum Effective Tooth Thickness"
    <System.ComponentModel.Browsable(False)>
    Public Property dblMinEffectiveToothThickness() As Double
        Get
            ' DIN 5480 has no effective-thickness concept here, so 0 is returned whatever is
            ' stored.
            If Standard = InternationalStandard.DIN_5480 Then
                'DIN defines over and under Teeth measurements
                'no effective measurements mentioned
                Return 0
            Else
                If Standard = InternationalStandard.JIS_B_1603 Then
                    If Tolerance_Class_JIS = enumTolerance_ClassJIS.No_Class Then
                        'the user defined value is used when no class has been asked for
                        Return m_dblMinEffectiveToothThickness
                    End If
                    ' JIS adds the class tolerance read from Me.Item to the minimum actual
                    ' thickness, so this depends on dblMinActualToothThickness being current.
                    m_dblMinEffectiveToothThickness = dblMinActualToothThickness + Me.Item(Me.intClassToleranceJIS)
                Else
                    If Tolerance_Class = enumTolerance_Class.No_Class Then
                        'the user defined value is used when no class has been asked for
                        Return m_dblMinEffectiveToothThickness
                    End If
                    If Standard = InternationalStandard.SAE OrElse Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                        ' SAE and ANSI diametral subtract the class machining tolerance from the
                        ' maximum effective thickness.
                        m_dblMinEffectiveToothThickness = dblMaxEffectiveToothThickness - dblMachineToleranceANSI(intClassANSI)
                    ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                        Dim dblToothThicknessReduction As Double
                        'Apply the tooth thickness reduction value
                        'Convert to English units
                        dblToothThicknessReduction = Me(intClassANSI)
                        ' ANSI module reads a value in mm from Me by class index and adds it,
                        ' converted to inch-based units, to the minimum actual thickness.
                        m_dblMinEffectiveToothThickness = dblMinActualToothThickness + (dblToothThicknessReduction) * Inch / 25.4
                    End If
                End If
                ' Standards matched by no branch above, such as DIN 5482, return the stored value
                ' unchanged.
                Return m_dblMinEffectiveToothThickness
            End If
        End Get
        Set(ByVal value As Double)
            m_dblMinEffectiveToothThickness = value
        End Set
    End Property

#End Region

#Region "Maximum Effective Tooth Thickness"

    <System.ComponentModel.Browsable(False)>
    Public Property dblMaxEffectiveToothThickness() As Double
        Get
            'DIN 5480 relies upon basic Tooth thickness and an increment over it
            If Standard = InternationalStandard.DIN_5480 Then
                If Deviation = enmTolerance_Position.No_Class Then
                    Return m_dblMaxEffectiveToothThickness
                Else
                    ' DIN 5480 adds the deviation value dblDINAse to the basic thickness; without
                    ' a deviation class the user value is kept.
                    m_dblMaxEffectiveToothThickness = dblDinBasicToothThickness + dblDINAse
                    Return m_dblMaxEffectiveToothThickness
                End If
            Else
                ' DIN 5482 copies the maximum actual thickness field.
                If Standard = InternationalStandard.DIN_5482 Then
                    'there are no classes for DIN 5482 spline
                    m_dblMaxEffectiveToothThickness = dblMaxActualToothThickness
                ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                    If Tolerance_Class_JIS = enumTolerance_ClassJIS.No_Class Then
                        'the user defined value is used when no class has been asked for
                        Return m_dblMaxEffectiveToothThickness
                    End If
                    ' JIS uses half the module-based circular pitch, converted from mm to
                    ' inch-based units.
                    m_dblMaxEffectiveToothThickness = Math.PI / 2 * dblModule * (Inch / 25.4)
                Else
                    If Tolerance_Class = enumTolerance_Class.No_Class Then
                        'the user defined value is used when no class has been asked for
                        Return m_dblMaxEffectiveToothThickness
                    End If
                    'This class is in inch units always
                    If Standard = InternationalStandard.SAE OrElse Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                        Select Case dblPressureAngle
                            Case Is <= 30.01
                                'AGMA D6-03, equation 18
                                If intFit = enumFit.Close Then
                                    Dim dblhap1 As Double
                                    dblhap1 = dblMinEffectiveClearance / Inch
                                    m_dblMaxEffectiveToothThickness = (Math.PI / (2 * dblDiametralPitch) - dblhap1) * Inch
                                Else
                                    m_dblMaxEffectiveToothThickness = (Math.PI / (2 * dblDiametralPitch)) * Inch
                                End If
                            Case Is <= 37.51
                                'AGMA D6-03, equation 19
                                m_dblMaxEffectiveToothThickness = (1.6707963267948966 / dblDiametralPitch) * Inch
                            Case Else
                                'AGMA D6-03, equation 20
                                m_dblMaxEffectiveToothThickness = (1.7707963267948965 / dblDiametralPitch) * Inch
                        End Select
                    ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                        'ANSI, use maximum tooth thickness minus reduction value in mm.
                        m_dblMaxEffectiveToothThickness = (Math.PI / 2 * dblModule) - (GetToothThicknessReductionModule(dblPitchDiameter * 25.4 / Inch, intClassFitANSI))
                        'Convert to English units
                        m_dblMaxEffectiveToothThickness = (m_dblMaxEffectiveToothThickness * Inch / 25.4)
                    End If
                End If
                Return m_dblMaxEffectiveToothThickness
            End If
        End Get
        Set(ByVal value As Double)
            m_dblMaxEffectiveToothThickness = value
        End Set
    End Property

#End Region

#Region "Minimum Actual Tooth thickness"
    <System.ComponentModel.Browsable(False)>
    Public Property dblMinActualToothThickness() As Double
        Get
            'DIN 5480 takes the tooth thickness from a measurements table for
            'module 1 mm. For all other modules the value from the table must be
            'multiplied with the module used.

            If Standard = InternationalStandard.SAE OrElse Standard = InternationalStandard.ANSI_Diametral_B92_1_1996 Then
                ' Mirrors the maximum-effective formulas in inches, then subtracts the total
                ' spline tolerance after scaling by Inch.
                If Tolerance_Class <> enumTolerance_Class.No_Class Then
                    Dim dblMaxToothThickness As Double
                    'find max tooth thickness

                    If dblPressureAngle <= 30.01 Then
                        Select Case intFit
                            Case enumFit.Close
                                dblMaxToothThickness = ((Math.PI / (2 * dblDiametralPitch))) - (dblMinEffectiveClearance / Inch)
                            Case Else
                                dblMaxToothThickness = ((Math.PI / (2 * dblDiametralPitch)))
                        End Select

                    ElseIf dblPressureAngle <= 37.51 Then
                        dblMaxToothThickness = (1.6707963267948966 / dblDiametralPitch)
                    Else
                        dblMaxToothThickness = (1.7707963267948965 / dblDiametralPitch)
                    End If
                    'dblMaxToothThickness in inches
                    Dim dblactualTolinInches As Double = 0

                    m_dblMinActualToothThickness = (dblMaxToothThickness * Inch) - dblTotalSplineTolerance + dblactualTolinInches
                End If

            ElseIf Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                If Tolerance_Class <> enumTolerance_Class.No_Class Then
                    'Apply the tooth thickness reduction value
                    'Convert to English units
                    Dim dblTotalTolerance As Double = dblTotalToleranceModule(intClassANSI) * 0.001
                    m_dblMinActualToothThickness = (dblMaxEffectiveToothThickness - (dblTotalTolerance * Inch / 25.4))
                End If

            ElseIf Standard = InternationalStandard.DIN_5480 Or Standard = InternationalStandard.DIN_5482 Then

                ' Both DIN standards add the lower deviation dblDinAsi to the basic thickness when
                ' a deviation class is set.
                If Deviation <> enmTolerance_Position.No_Class Then
                    m_dblMinActualToothThickness = dblDinBasicToothThickness + dblDinAsi
                End If
            ElseIf Standard = InternationalStandard.JIS_B_1603 Then
                If Tolerance_Class_JIS <> enumTolerance_ClassJIS.No_Class Then
                    ' JIS subtracts both the total tolerance in mm and a reduction 2 * x * m *
                    ' tan(alpha), then converts the sum to inch-based units.
                    Dim dblToothThicknessReduction As Double = 2 * dblAddModCoef * dblModule * Math.Tan(dblPressureAngle * Formulas.Deg2Rad)
                    m_dblMinActualToothThickness = (dblMaxEffectiveToothThickness - ((dblTotalToleranceModule(intClassToleranceJIS) * 0.001) + dblToothThicknessReduction) * (Inch / 25.4))
                End If
            ElseIf Standard = InternationalStandard.SAE Then
                If Tolerance_Class <> enumTolerance_Class.No_Class Then
                    If intNumberOfTeeth = 16 Then
                        m_dblMinActualToothThickness = m_dblMaxActualToothThickness - 0.003
                    ElseIf dblDiameterNominalSAE >= 2 Then
                        'three thousandths starting at 2 inches PD
                        m_dblMinActualToothThickness = m_dblMaxActualToothThickness - 0.003
                    Else
                        m_dblMinActualToothThickness = m_dblMaxActualToothThickness - 0.002
                    End If
                End If

            End If


            ' Every return in this block gives the same field, so the result is whatever the
            ' branch above last stored, or the user-set value when no class or deviation applied.
            If Standard = InternationalStandard.DIN_5480 Then
                '  Deviation of Teeth Thickness 
                Select Case Deviation
                    Case enmTolerance_Position.No_Class
                        Return m_dblMinActualToothThickness
                End Select
            ElseIf Standard = InternationalStandard.SAE Then
                Return m_dblMinActualToothThickness
            Else
                If Tolerance_Class = enumTolerance_Class.No_Class Then
                    Return m_dblMinActualToothThickness
                End If
                If Standard = InternationalStandard.SAE OrElse Standard = InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                    Return m_dblMinActualToothThickness
                End If
            End If
            Return m_dblMinActualToothThickness
        End Get
        Set(ByVal value As Double)
            m_dblMinActualToothThickness = value
        End Set
    End Property

#End Region

#End Region

End Class
