' Computes inspection values for an external spline: the maximum actual tooth thickness for each
' supported standard, the gage space width, the DIN reference diameter, the measuring pin
' diameter, and measurements over pins for actual, effective and composite go/no-go gages. Numeric
' properties are hidden from the property grid with Browsable(False), and string properties in the
' "h Inspection" category format them for display. The pin diameter depends on the standard, the
' pressure angle or module, the tooth count and, for DIN, the reference diameter. Every over-pins
' value passes a pin diameter and a thickness or space width to GetOverPinMeasurement. The maximum
' actual thickness getter writes its result back to its backing field, so a computed or assigned
' value persists between reads.
Option Explicit On
Option Infer Off

Imports System.Drawing
Imports System.Math
Imports GearFormulas
Imports System.ComponentModel
Imports GearTrax.OrderedPropertyGrid

Partial Public Class SplineExternal
    Inherits SplineInherit


#Region "Spline Data"


#End Region


#Region "Spline Properties"


    ''' <summary>
    ''' Computes the upper actual tooth thickness for the selected standard and stores it in
    ''' m_dblMaxActualToothThickness before returning it. When the standard's class or deviation is
    ''' No_Class, or the standard has no case here, the getter returns whatever was last computed or
    ''' assigned through the setter. The over-pins maximum actual measurement reads this property,
    ''' so its result follows the same rules.
    ''' </summary>
    <Browsable(False)>
    Public Property dblMaxActualToothThickness() As Double
        Get
            Select Case Standard

                ' ANSI inch splines add a machining allowance to the minimum actual thickness. For
                ' example, a minimum actual thickness of 0.0980 plus an allowance of 0.0015 gives
                ' 0.0995.
                Case InternationalStandard.ANSI_Diametral_B92_1_1996
                    If Tolerance_Class <> enumTolerance_Class.No_Class Then
                        Dim Allowance As Double

                        ' The allowance depends on the class index, diametral pitch, tooth count
                        ' and pressure angle, all read from the spline's current properties.
                        Allowance = GetMachineAllowance(intClassANSI, dblDiametralPitch, intNumberOfTeeth, dblPressureAngle) ' Get Machining Allowance
                        m_dblMaxActualToothThickness = dblMinActualToothThickness + Allowance ' Calculate Actual Thickness Max from Actual Thickness Min and Machining Allowance
                    End If

                ' ANSI module splines start from the maximum effective thickness, subtract the
                ' class value and add a profile-shift term; every part is scaled by Inch / 25.4
                ' before they are combined.
                Case InternationalStandard.ANSI_Module_B92_2M_1980_R1989
                    If Tolerance_Class <> enumTolerance_Class.No_Class Then
                        Dim dblAdjustmentAllowance As Double
                        Dim dblReduction As Double
                        ' The angle is converted from degrees to radians for Tan. Example with
                        ' Inch / 25.4 equal to 1: dblAddModCoef 0.1, module 2 and 30° give 2 × 0.1
                        ' × 2 × 0.5774 = 0.2309.
                        dblAdjustmentAllowance = 2 * dblAddModCoef * dblModule * Tan(dblPressureAngle * (PI / 180)) * Inch / 25.4
                        ' The class's effective variation (lambda, mm), converted with Inch / 25.4;
                        ' the fit allowance is already out of the maximum effective thickness.
                        dblReduction = Me.Item(intClassANSI) * Inch / 25.4
                        ' Continuing the example: a maximum effective thickness of 3.1416 minus a
                        ' reduction of 0.030 plus 0.2309 gives 3.3425.
                        m_dblMaxActualToothThickness = dblMaxEffectiveToothThickness - dblReduction + dblAdjustmentAllowance
                    End If

                ' DIN 5480 and 5482 share one rule, gated on Deviation rather than
                ' Tolerance_Class. The rule adds dblDinAseE to the basic thickness, so 3.1416 +
                ' (−0.050) gives 3.0916.
                Case InternationalStandard.DIN_5480, InternationalStandard.DIN_5482
                    If Deviation <> enmTolerance_Position.No_Class Then
                        m_dblMaxActualToothThickness = dblDinBasicToothThickness + dblDinAseE
                    End If

                ' JIS is gated on its own class enumeration, Tolerance_Class_JIS, and uses the
                ' same profile-shift term as the ANSI module case.
                Case InternationalStandard.JIS_B_1603
                    If Tolerance_Class_JIS <> enumTolerance_ClassJIS.No_Class Then
                        Dim dblAdjustmentAllowance As Double

                        ' Here the term stays unscaled, because it is combined with the class
                        ' tolerance before the single Inch / 25.4 factor applies.
                        dblAdjustmentAllowance = 2 * dblAddModCoef * dblModule * Tan(dblPressureAngle * (PI / 180))

                        ' With a factor of 1: 3.1416 − (0.030 + 0.2309) = 2.8807. Unlike the ANSI
                        ' module case, the shift term is subtracted here together with the
                        ' tolerance.
                        m_dblMaxActualToothThickness = dblMaxEffectiveToothThickness - (Me.Item(intClassToleranceJIS) + dblAdjustmentAllowance) * (Inch / 25.4)
                    End If

                ' For SAE, the thickness is a fixed fraction of dblDiameterNominalSAE chosen by
                ' tooth count. For example, 10 teeth on a 1.000 nominal diameter give 0.156.
                Case InternationalStandard.SAE
                    If Tolerance_Class <> enumTolerance_Class.No_Class Then
                        ' Tooth counts other than 4, 6, 10, 16 and 20 match no case and leave the
                        ' stored value unchanged.
                        Select Case intNumberOfTeeth
                            Case 4 : m_dblMaxActualToothThickness = dblDiameterNominalSAE * 0.241 ' @ Class 1 in SAE HS-93 handbook page 8.34
                            Case 6 : m_dblMaxActualToothThickness = dblDiameterNominalSAE * 0.25 ' @ Class 1 in SAE HS-93 handbook page 8.34
                            Case 10 : m_dblMaxActualToothThickness = dblDiameterNominalSAE * 0.156 ' @ Class 1 in SAE HS-93 handbook page 8.34
                            Case 16, 20 : m_dblMaxActualToothThickness = dblDiameterNominalSAE * 0.098 ' @ Class 1 in SAE HS-93 handbook page 8.34
                        End Select
                    End If

            End Select
            ' Returning the field means a branch that was skipped still yields the last value
            ' stored by an earlier read or by the setter.
            Return m_dblMaxActualToothThickness
        End Get
        Set(ByVal value As Double)
            ' A value assigned here lasts only until a read, under a standard with an active
            ' class, recomputes it and overwrites it.
            m_dblMaxActualToothThickness = value
        End Set
    End Property

    ''' <summary>
    ''' Space width at the pitch circle, taken as circular pitch minus tooth thickness. For example,
    ''' 0.1963 − 0.0982 = 0.0981.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblGageSpaceWidth() As Double
        Get
            Return dblCirclePitch - dblToothThickness
        End Get
    End Property


    <Description("."), Category("h Inspection")>
    <PropertyOrder(461)>
    Public ReadOnly Property Gage_Space_Width() As String
        Get
            ' The format pattern is strDecimals followed by one extra "0" placeholder and the
            ' LengthUnits text.
            Return Format(dblGageSpaceWidth, strDecimals & "0" & LengthUnits)
        End Get
    End Property

    ''' <summary>
    ''' Reference diameter consulted by the DIN pin-diameter table. It is computed for DIN 5480,
    ''' read from a stored designation for DIN 5482, and 0 for every other standard.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblDINReferenceDiameter() As Double
        Get
            ' For DIN 5480, the smallest major diameter is module × teeth + 2 × dblAddModCoef ×
            ' module + 1.1 × module.
            If Standard = InternationalStandard.DIN_5480 Then
                Dim dblMinimumMajorDiameter As Double

                ' Example: module 2, 14 teeth and coefficient 0 give 28 + 0 + 2.2 = 30.2, which
                ' becomes 30.201 after the small offset on the next line.
                dblMinimumMajorDiameter = dblModule * intNumberOfTeeth + 2 * dblAddModCoef * dblModule + 1.1 * dblModule
                dblMinimumMajorDiameter += 0.001 ' to avoid problems with float decimals
                ' The larger of the computed value and dblMajorDiameterMax is used. With a maximum
                ' major diameter of 31, for instance, 31 replaces 30.201.
                If dblMinimumMajorDiameter < dblMajorDiameterMax Then
                    dblMinimumMajorDiameter = dblMajorDiameterMax
                End If
                ' That diameter and the module go to Formulas.dblDINReferenceIncrement, and its
                ' result is returned unchanged.
                Return Formulas.dblDINReferenceIncrement(dblMinimumMajorDiameter, dblModule)
            ElseIf Standard = InternationalStandard.DIN_5482 Then
                ' DIN 5482 takes its reference diameter directly from dblDIN_5482_Designation1
                ' instead of computing one.
                Return dblDIN_5482_Designation1
            Else : Return 0
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblMidPlane() As Double
        Get
            ' Half the face width, for example 0.5 for a face width of 1.0.
            Return dblFaceWidth / 2
        End Get

    End Property

#Region "Measurement Over Pins"

    ' Calulates PinDiameter based on Calculation Mehtods in Dudley Gear Handbook or DIN standard 5482 (the German method)

    <Browsable(False)>
    Public Overloads ReadOnly Property dblPinDiameter() As Double
        Get
            ' The pin is selected from the tables when automatic selection applies; otherwise the
            ' stored diameter is returned. A branch whose inner Select finds no match leaves the
            ' outer Select and reaches the final Return, which yields 0.
            Dim dblDimater As Double
            ' Or evaluates both sides. Either a set blnUseAutoPin or a stored diameter of exactly
            ' 0 sends the call to the tables, so a zero manual entry never reaches the caller.
            If blnUseAutoPin = True Or m_dblPinDiameter = 0 Then

                ' Each standard returns from inside its own case. Only the module-based ANSI and
                ' JIS formulas and the inch ANSI rule apply the Inch factor.
                Select Case Standard
                    Case InternationalStandard.ANSI_Diametral_B92_1_1996
                        ' ANSI inch pins are 1.92 divided by diametral pitch. A pitch of 16 gives
                        ' 0.12 before multiplying by Inch.
                        Return (1.92 / dblDiametralPitch) * Inch 'Calculates the pin diameter
                    Case InternationalStandard.ANSI_Module_B92_2M_1980_R1989
                        ' Case tests run top to bottom, so each band covers every angle up to its
                        ' limit: 25° uses the 30° formula, 35° the 37.5° formula and 40° the 45°
                        ' formula. Angles above 45.01 match nothing and end with 0.
                        Select Case dblPressureAngle
                            Case <= 30.01 ' Pressure Angle < 30 -> Case = 30
                                Return Formulas.GetDRE_30DegreeModule(dblModule, intNumberOfTeeth) * Inch / 25.4
                            Case <= 37.51 ' Pressure Angle < 37.5 -> Case = 37.5
                                Return Formulas.GetDRE_375DegreeModule(dblModule, intNumberOfTeeth) * Inch / 25.4
                            Case <= 45.01 ' Pressure Angle < 45 -> Case = 45
                                Return Formulas.GetDRE_45DegreeModule(dblModule, intNumberOfTeeth) * Inch / 25.4
                        End Select
                    ' The module picks a band at the first "<=" limit it does not exceed, so
                    ' module 0.55 falls in the 0.6 band and module 1.1 in the 1.25 band. Within a
                    ' band, the tooth count and sometimes dblDINReferenceDiameter pick the
                    ' diameter, which is returned directly from the table.
                    Case InternationalStandard.DIN_5482, InternationalStandard.DIN_5480
                        Select Case dblModule
                            Case <= 0.5
                                ' Up to module 0.5, fewer than 17 teeth take the larger pin: 16
                                ' teeth give 1.25 and 17 give 1.
                                If Me.intNumberOfTeeth < 17 Then
                                    Return 1.25
                                Else : Return 1
                                End If
                            ' Only 8 teeth (1.75) and 10, 13 or 18 teeth (1.5) differ from the
                            ' 1.25 default in this band.
                            Case <= 0.6
                                Select Case intNumberOfTeeth
                                    Case 8 : Return 1.75
                                    Case 10, 13, 18 : Return 1.5
                                    Case Else : Return 1.25
                                End Select
                            ' For example, 10 teeth give 2 and 12 teeth fall to the 1.5 default.
                            Case <= 0.75
                                Select Case intNumberOfTeeth
                                    Case 6 : Return 2.75
                                    Case 8, 9, 14 : Return 1.75
                                    Case 10 : Return 2
                                    Case Else : Return 1.5
                                End Select
                            ' For example, 13 teeth give 2, 9 teeth give the 1.5 default and 23
                            ' teeth give 1.75.
                            Case <= 0.8
                                Select Case intNumberOfTeeth
                                    Case 6, 7, 8 : Return 2.25
                                    Case 10, 11, 12, 16, 17, 18, 23 : Return 1.75
                                    Case 13 : Return 2
                                    Case Else : Return 1.5
                                End Select
                            ' This is an ordered If chain: 9 or 10 teeth give 2.75, 11 to 14 give
                            ' 2.5, 15 to 22 give 2.25, and 23 or 25 and above give 2. At 24 teeth,
                            ' the result is 2 only when the reference diameter is exactly 25.
                            Case <= 1.0
                                If Me.intNumberOfTeeth = 6 Then
                                    Return 4
                                ElseIf Me.intNumberOfTeeth = 7 Then
                                    Return 3.25
                                ElseIf Me.intNumberOfTeeth = 8 Then
                                    Return 3
                                ElseIf Me.intNumberOfTeeth <= 10 Then
                                    Return 2.75
                                ElseIf Me.intNumberOfTeeth <= 14 Then
                                    Return 2.5
                                ElseIf Me.intNumberOfTeeth <= 22 Then
                                    Return 2.25
                                ElseIf Me.intNumberOfTeeth = 24 Then
                                    ' Equality tests against dblDINReferenceDiameter require it to
                                    ' return exactly the listed value; any other value takes the
                                    ' Else result. Each comparison also recomputes the reference
                                    ' diameter.
                                    If Me.dblDINReferenceDiameter = 25 Then
                                        Return 2
                                    Else : Return 2.25
                                    End If
                                Else : Return 2
                                End If
                            ' For example, 14 teeth with a reference diameter of 19 give 2.5 and
                            ' otherwise 3, while 20 teeth fall to the 2.5 default.
                            Case <= 1.25
                                Select Case intNumberOfTeeth
                                    Case 6 : Return 4.5
                                    Case 7 : Return 3.5
                                    Case 8, 11 : Return 3
                                    Case 9, 12, 15, 19 : Return 2.75
                                    Case 14 : If Me.dblDINReferenceDiameter = 19 Then Return 2.5 Else Return 3
                                    Case 18 : If Me.dblDINReferenceDiameter = 24 Then Return 2.5 Else Return 2.75
                                    Case 22 : If Me.dblDINReferenceDiameter = 29 Then Return 2.5 Else Return 2.75
                                    Case Else : Return 2.5
                                End Select
                            ' In this band, the reference diameter alone selects the pin. Each
                            ' "<=" step covers everything above the previous limit, so 19.5 lands
                            ' in "<= 20" and returns 3.
                            Case <= 1.5
                                Select Case dblDINReferenceDiameter
                                    Case <= 12 : Return 5.5
                                    Case <= 13 : Return 4
                                    Case <= 14 : Return 3.5
                                    Case <= 15 : Return 4.5
                                    Case <= 16 : Return 3.5
                                    Case <= 17 : Return 3.25
                                    Case <= 18 : Return 4
                                    Case <= 19 : Return 3.5
                                    Case <= 20 : Return 3
                                    Case <= 21 : Return 3.5
                                    Case <= 22 : Return 3.25
                                    Case <= 23 : Return 3
                                    Case <= 24 : Return 3.5
                                    Case <= 25 : Return 3.25
                                    Case <= 26 : Return 3
                                    Case <= 27 : Return 3.5
                                    Case <= 28 : Return 3.25
                                    Case <= 29 : Return 3
                                    Case <= 30 : Return 3.25
                                    Case <= 32 : Return 3
                                    Case <= 33 : Return 3.25
                                    Case <= 35 : Return 3
                                    Case <= 36 : Return 3.25
                                    Case <= 38 : Return 3
                                    Case <= 39 : Return 3.25
                                    Case Else : Return 3
                                End Select
                            ' This band uses the same stepped reference-diameter scheme. Between
                            ' 100 and 120, only a 67-tooth spline gets 3.25 and the rest get 3.5.
                            Case <= 1.75
                                Select Case dblDINReferenceDiameter
                                    Case <= 13 : Return 4.5
                                    Case <= 14 : Return 6
                                    Case <= 15 : Return 4.5
                                    Case <= 16 : Return 3.75
                                    Case <= 17 : Return 4.5
                                    Case <= 18 : Return 3.75
                                    Case <= 19 : Return 4.5
                                    Case <= 20 : Return 3.75
                                    Case <= 21 : Return 4.5
                                    Case <= 22 : Return 3.75
                                    Case <= 23 : Return 3.5
                                    Case <= 24 : Return 4
                                    Case <= 25 : Return 3.5
                                    Case <= 26 : Return 4
                                    Case <= 27 : Return 3.5
                                    Case <= 28 : Return 4
                                    Case <= 29 : Return 3.75
                                    Case <= 30 : Return 3.5
                                    Case <= 31 : Return 3.75
                                    Case <= 32 : Return 4.5
                                    Case <= 33 : Return 3.75
                                    Case <= 34 : Return 3.5
                                    Case <= 35 : Return 4
                                    Case <= 40 : Return 3.5
                                    Case <= 42 : Return 3.75
                                    Case <= 55 : Return 3.5
                                    Case <= 65 : Return 3.25
                                    Case <= 70 : Return 3.5
                                    Case <= 72 : Return 3.25
                                    Case <= 82 : Return 3.5
                                    Case <= 95 : Return 3.25
                                    Case <= 98 : Return 3.5
                                    Case <= 100 : Return 3.25
                                    Case <= 120
                                        If intNumberOfTeeth = 67 Then
                                            Return 3.25
                                        Else : Return 3.5
                                        End If
                                    Case Else : Return 3.5
                                End Select
                            ' Tooth counts not listed, such as 10 or anything above 14, fall to 4.
                            ' For example, 6 teeth give 5.5 only at a reference diameter of 15.
                            Case <= 2
                                Select Case intNumberOfTeeth
                                    Case 6 : If dblDINReferenceDiameter = 15 Then Return 5.5 Else Return 8
                                    Case 7 : If dblDINReferenceDiameter = 17 Then Return 5 Else Return 6
                                    Case 8 : Return 6
                                    Case 9 : Return 5.5
                                    Case 11 : Return 4.5
                                    Case 12, 13 : Return 5
                                    Case 14 : If dblDINReferenceDiameter = 30 Then Return 4 Else Return 4.5
                                    Case Else : Return 4
                                End Select
                            ' For example, 10 teeth give 5 at a reference diameter of 28 and 6.5
                            ' otherwise. Counts such as 9, 15 or 20 give 5.
                            Case <= 2.5
                                Select Case intNumberOfTeeth
                                    Case 6 : Return 9
                                    Case 7, 8 : Return 7
                                    Case 10 : If dblDINReferenceDiameter = 28 Then Return 5 Else Return 6.5
                                    Case 11, 12 : Return 6
                                    Case 13 : Return 5.5
                                    Case 14 : If dblDINReferenceDiameter = 38 Then Return 5 Else Return 6
                                    Case 18 : If dblDINReferenceDiameter = 48 Then Return 5 Else Return 5.5
                                    Case 22 : If dblDINReferenceDiameter = 58 Then Return 5 Else Return 5.5
                                    Case Else : Return 5
                                End Select
                            ' At 14 teeth, two reference diameters, 45 and 47, select 6. Unlisted
                            ' counts give 6.
                            Case <= 3
                                Select Case intNumberOfTeeth
                                    Case 6, 7, 9, 10, 13 : Return 7
                                    Case 8 : If dblDINReferenceDiameter = 28 Then Return 7 Else Return 8
                                    Case 11 : If dblDINReferenceDiameter = 37 Then Return 6 Else Return 7
                                    Case 12 : If dblDINReferenceDiameter = 40 Then Return 6 Else Return 7
                                    Case 14
                                        If dblDINReferenceDiameter = 45 Then : Return 6
                                        ElseIf dblDINReferenceDiameter = 47 Then : Return 6
                                        Else : Return 7
                                        End If
                                    Case 18 : If dblDINReferenceDiameter = 58 Then Return 6 Else Return 7
                                    Case Else : Return 6
                                End Select
                            ' Module 3.5 lands in this band. Here, 8 teeth have three outcomes: 9
                            ' at a reference diameter of 37, 10 at 38, and 12 otherwise.
                            Case <= 4
                                Select Case intNumberOfTeeth
                                    Case 6 : Return 15
                                    Case 7 : Return 11
                                    Case 8
                                        If dblDINReferenceDiameter = 37 Then : Return 9
                                        ElseIf dblDINReferenceDiameter = 38 Then : Return 10
                                        Else : Return 12
                                        End If
                                    Case 9, 12 : Return 6
                                    Case 10 : If dblDINReferenceDiameter = 45 Then Return 8 Else Return 10
                                    Case 11 : If dblDINReferenceDiameter = 50 Then Return 9 Else Return 10
                                    Case 13 : If dblDINReferenceDiameter = 58 Then Return 8 Else Return 10
                                    Case 15 : If dblDINReferenceDiameter = 65 Then Return 8 Else Return 9
                                    Case 16 : If dblDINReferenceDiameter = 72 Then Return 9 Else Return 8
                                    Case 18 : If dblDINReferenceDiameter = 78 Then Return 8 Else Return 9
                                    Case 20 : If dblDINReferenceDiameter = 85 Then Return 8 Else Return 9
                                    Case Else : Return 8
                                End Select
                            ' For example, 16 teeth give 11 at a reference diameter of 90 and 10
                            ' otherwise. Counts above 20, or 17 and 19, give 10.
                            Case <= 5
                                Select Case intNumberOfTeeth
                                    Case 6 : Return 18
                                    Case 7 : If dblDINReferenceDiameter = 42 Then Return 12 Else Return 16
                                    Case 8 : If dblDINReferenceDiameter = 50 Then Return 14 Else Return 12
                                    Case 9 : If dblDINReferenceDiameter = 52 Then Return 11 Else Return 14
                                    Case 10 : If dblDINReferenceDiameter = 58 Then Return 12 Else Return 14
                                    Case 11 : If dblDINReferenceDiameter = 62 Then Return 11 Else Return 12
                                    Case 12 : If dblDINReferenceDiameter = 68 Then Return 11 Else Return 12
                                    Case 13 : If dblDINReferenceDiameter = 72 Then Return 10 Else Return 12
                                    Case 14
                                        If dblDINReferenceDiameter = 75 Then : Return 10
                                        ElseIf dblDINReferenceDiameter = 78 Then : Return 11
                                        Else : Return 12
                                        End If
                                    Case 15 : If dblDINReferenceDiameter = 82 Then Return 10 Else Return 12
                                    Case 16 : If dblDINReferenceDiameter = 90 Then Return 11 Else Return 10
                                    Case 18 : If dblDINReferenceDiameter = 100 Then Return 11 Else Return 10
                                    Case 20 : If dblDINReferenceDiameter = 105 Then Return 10 Else Return 11
                                    Case Else : Return 10
                                End Select
                            ' In this band, the larger pin is sometimes the exception rather than
                            ' the default; for instance, 10 teeth give 16 at a reference diameter
                            ' of 72 and 14 otherwise.
                            Case <= 6
                                Select Case intNumberOfTeeth
                                    Case 6 : Return 22
                                    Case 7 : If dblDINReferenceDiameter = 50 Then Return 14 Else Return 16
                                    Case 8
                                        If dblDINReferenceDiameter = 55 Then : Return 12
                                        ElseIf dblDINReferenceDiameter = 58 Then : Return 16
                                        Else : Return 18
                                        End If
                                    Case 9 : If dblDINReferenceDiameter = 62 Then Return 14 Else Return 16
                                    Case 10 : If dblDINReferenceDiameter = 72 Then Return 16 Else Return 14
                                    Case 11 : If dblDINReferenceDiameter = 75 Then Return 14 Else Return 15
                                    Case 12 : If dblDINReferenceDiameter = 82 Then Return 14 Else Return 12
                                    Case 13 : If dblDINReferenceDiameter = 85 Then Return 12 Else Return 14
                                    Case 14 : If dblDINReferenceDiameter = 95 Then Return 14 Else Return 12
                                    Case 18 : Return 14
                                    ' "Case Is > 48" is tested only after the specific counts
                                    ' above fail. So 49 or more teeth give 11, while the remaining
                                    ' counts, such as 15 or 20, give 12.
                                    Case Is > 48 : Return 11
                                    Case Else : Return 12
                                End Select
                            ' For example, 12 teeth give 16 at a reference diameter of 105 and 18
                            ' otherwise. Counts above 18 fall to 16.
                            Case <= 8
                                Select Case intNumberOfTeeth
                                    Case 6 : Return 22
                                    Case 7
                                        If dblDINReferenceDiameter = 65 Then : Return 16
                                        Else : Return 22
                                        End If
                                    Case 8
                                        If dblDINReferenceDiameter = 75 Then : Return 18
                                        Else : Return 22
                                        End If
                                    Case 9, 13 : Return 20
                                    Case 10
                                        If dblDINReferenceDiameter = 90 Then : Return 16
                                        Else : Return 20
                                        End If
                                    Case 11, 17, 18 : Return 18
                                    Case 12
                                        If dblDINReferenceDiameter = 105 Then : Return 16
                                        Else : Return 18
                                        End If
                                    Case Else : Return 16
                                End Select
                            ' For example, 18 teeth give 20 at a reference diameter of 190 and 22
                            ' otherwise. Unlisted counts, such as 19 or 30, give 20.
                            Case <= 10
                                Select Case intNumberOfTeeth
                                    Case 6 : Return 35
                                    Case 7
                                        If dblDINReferenceDiameter = 85 Then : Return 25
                                        Else : Return 30
                                        End If
                                    Case 8
                                        If dblDINReferenceDiameter = 95 Then : Return 25
                                        Else : Return 28
                                        End If
                                    Case 9
                                        If dblDINReferenceDiameter = 105 Then : Return 25
                                        Else : Return 28
                                        End If
                                    Case 10, 11, 13 : Return 25
                                    Case 12
                                        If dblDINReferenceDiameter = 130 Then : Return 22
                                        Else : Return 25
                                        End If
                                    Case 14
                                        If dblDINReferenceDiameter = 150 Then : Return 22
                                        Else : Return 25
                                        End If
                                    Case 15, 16, 17, 22 : Return 22
                                    Case 18
                                        If dblDINReferenceDiameter = 190 Then : Return 20
                                        Else : Return 22
                                        End If
                                    Case 20
                                        If dblDINReferenceDiameter = 210 Then : Return 20
                                        Else : Return 22
                                        End If
                                    Case Else : Return 20
                                End Select
                            ' Modules above 10 lie outside every band and give 0.
                            Case Else
                                Return 0
                        End Select
                    ' JIS uses the same pressure-angle bands as the ANSI module branch, with the
                    ' JIS formulas scaled by Inch / 25.4. Angles above 45.01 also end with 0.
                    Case InternationalStandard.JIS_B_1603
                        Select Case dblPressureAngle
                            Case <= 30.01 ' Pressure Angle < 30 -> Case = 30
                                Return Formulas.GetDRE_30DegreeJIS(dblModule, intNumberOfTeeth) * Inch / 25.4
                            Case <= 37.51 ' Pressure Angle < 37.5 -> Case = 37.5
                                Return Formulas.GetDRE_375DegreeJIS(dblModule, intNumberOfTeeth) * Inch / 25.4
                            Case <= 45.01 ' Pressure Angle < 45 -> Case = 45
                                Return Formulas.GetDRE_45DegreeJIS(dblModule, intNumberOfTeeth) * Inch / 25.4
                        End Select
                    ' Any other standard gets 0 while automatic selection applies.
                    Case Else
                        Return 0
                End Select
            Else
                ' A manual diameter is returned as entered, without scaling.
                Return m_dblPinDiameter
            End If
            Return dblDimater
        End Get
    End Property

    ''' <summary>
    ''' Over-pins measurement at the minimum actual thickness. The pressure angle is passed as both
    ''' the first and the seventh argument, followed by pitch diameter, pin diameter, thickness,
    ''' normal pitch and circular pitch; the remaining arguments are 0, False, False and 0.
    ''' </summary>
    <Browsable(False)>
    Public Overloads ReadOnly Property dblMeasurementOverPinsActMin() As Double
        Get
            Return GetOverPinMeasurement(Me.dblPressureAngle, Me.intNumberOfTeeth, Me.dblPitchDiameter,
                                         Me.dblPinDiameter, Me.dblMinActualToothThickness, Me.dblNormalPitch, Me.dblPressureAngle, 0, Me.dblCirclePitch, False, False, 0)
        End Get
    End Property

    ''' <summary>
    ''' Uses the same call with the maximum effective thickness, assigned through the property name
    ''' instead of Return.
    ''' </summary>
    <Browsable(False)>
    Public Overloads ReadOnly Property dblMeasurementOverPinsEffMax() As Double
        Get
            dblMeasurementOverPinsEffMax = GetOverPinMeasurement(Me.dblPressureAngle, Me.intNumberOfTeeth, Me.dblPitchDiameter,
                                                                 Me.dblPinDiameter, Me.dblMaxEffectiveToothThickness, Me.dblNormalPitch, Me.dblPressureAngle, 0, Me.dblCirclePitch, False, False, 0)
        End Get
    End Property

    ''' <summary>
    ''' Passes dblMaxActualToothThickness, so the result follows that getter's class rules,
    ''' including any value it stored earlier.
    ''' </summary>
    <Browsable(False)>
    Public Overloads ReadOnly Property dblMeasurementOverPinsActMax() As Double
        Get
            Return GetOverPinMeasurement(Me.dblPressureAngle, Me.intNumberOfTeeth, Me.dblPitchDiameter,
                                         Me.dblPinDiameter, Me.dblMaxActualToothThickness, Me.dblNormalPitch, Me.dblPressureAngle, 0, Me.dblCirclePitch, False, False, 0)
        End Get
    End Property

    ''' <summary>
    ''' The go composite ring uses dblPinDiameterGoNoGo and passes the tenth argument as True.
    ''' </summary>
    <Browsable(False)>
    Public Overloads ReadOnly Property dblMeasurementOverPinsGoCompositeRing() As Double
        Get
            ' The thickness argument is the space width, circular pitch minus maximum effective
            ' thickness. For example, 0.1963 − 0.0990 = 0.0973.
            dblMeasurementOverPinsGoCompositeRing = GetOverPinMeasurement(Me.dblPressureAngle, Me.intNumberOfTeeth, Me.dblPitchDiameter,
                                                                          Me.dblPinDiameterGoNoGo, Me.dblCirclePitch - Me.dblMaxEffectiveToothThickness, Me.dblNormalPitch, Me.dblPressureAngle, 0, Me.dblCirclePitch, True, False, 0)
        End Get
    End Property

    <Description("Defines the Go Composite Ring Measurement Over Pins."), Category("h Inspection")>
    <PropertyOrder(461)>
    Public ReadOnly Property Measurement_Over_Pins_Go_Composite_Ring() As String
        Get
            ' The over-pins strings use two extra "0" placeholders after strDecimals, one more
            ' than the gage space width string.
            Return Format(Me.dblMeasurementOverPinsGoCompositeRing, strDecimals & "00" & Me.LengthUnits)
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the go ring but uses the minimum effective thickness. For example, 0.1963 − 0.0960 =
    ''' 0.1003; this and the go ring are the two calls here that pass True as the tenth argument.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblMeasurementOverPinsNotGoCompositeRing() As Double
        Get
            Return GetOverPinMeasurement(Me.dblPressureAngle, Me.intNumberOfTeeth, Me.dblPitchDiameter,
                                         Me.dblPinDiameterGoNoGo, Me.dblCirclePitch - Me.dblMinEffectiveToothThickness, Me.dblNormalPitch, Me.dblPressureAngle, 0, Me.dblCirclePitch, True, False, 0)
        End Get
    End Property

    <Description("Defines the NotGo Composite Ring Measurement Over Pins."), Category("h Inspection")>
    <PropertyOrder(461)>
    Public ReadOnly Property Measurement_Over_Pins_NotGo_Composite_Ring() As String
        Get
            ' Formats the no-go ring value with the same pattern as the other over-pins strings.
            Return Format(Me.dblMeasurementOverPinsNotGoCompositeRing, strDecimals & "00" & Me.LengthUnits)
        End Get
    End Property

    ''' <summary>
    ''' Formats the go composite plug value from dblMeasurementOverPinsGoCompositePlug.
    ''' </summary>
    <Description("Defines the Go Composite Plug Measurement Over Pins."), Category("h Inspection")>
    <PropertyOrder(461)>
    Public ReadOnly Property Measurement_Over_Pins_Go_Composite_Plug() As String
        Get
            Return Format(Me.dblMeasurementOverPinsGoCompositePlug, strDecimals & "00" & Me.LengthUnits)
        End Get
    End Property

    ''' <summary>
    ''' The go plug passes dblToothThickness directly, together with the go/no-go pin, and leaves
    ''' the tenth argument False.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblMeasurementOverPinsGoCompositePlug() As Double
        Get
            Return GetOverPinMeasurement(Me.dblPressureAngle, Me.intNumberOfTeeth, Me.dblPitchDiameter,
                                         Me.dblPinDiameterGoNoGo, Me.dblToothThickness, Me.dblNormalPitch, Me.dblPressureAngle, 0, Me.dblCirclePitch, False, False, 0)
        End Get
    End Property

    <Description("Defines the NotGo Composite Ring Measurement Over Pins."), Category("h Inspection")>
    <PropertyOrder(461)>
    Public ReadOnly Property Measurement_Over_Pins_NotGo_Composite_Plug() As String
        Get
            ' Formats dblMeasurementOverPinsNotGoCompositePlug with the shared over-pins pattern.
            Return Format(Me.dblMeasurementOverPinsNotGoCompositePlug, strDecimals & "00" & Me.LengthUnits)
        End Get
    End Property

    ''' <summary>
    ''' Differs from the go plug only in the thickness argument, since both use the go/no-go pin and
    ''' identical remaining arguments.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblMeasurementOverPinsNotGoCompositePlug() As Double
        Get
            ' The no-go plug takes the minimum effective thickness, as the no-go ring does.
            Return GetOverPinMeasurement(Me.dblPressureAngle, Me.intNumberOfTeeth, Me.dblPitchDiameter,
                                         Me.dblPinDiameterGoNoGo, Me.dblMinEffectiveToothThickness, Me.dblNormalPitch, Me.dblPressureAngle, 0, Me.dblCirclePitch, False, False, 0)
        End Get
    End Property

#End Region


#End Region


End Class
