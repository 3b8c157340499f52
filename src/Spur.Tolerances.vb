' Computes gear accuracy tolerances for the Spur class from its tooth count, pitch or module,
' diameters, face width and an accuracy class number. Class values from 1 to 99 use the older
' pitch-based formulas for total index, total composite and tooth thickness. Class values above
' 100 select a module-based set in which each Double getter multiplies a base expression by
' sqrt(2)^(class - 105) and rounds it through Formulas.RoundingAGMA2015. Each of those tolerances
' pairs a hidden Double getter with a browsable string property that formats the value with unit
' text or shows n/a. Inputs outside a formula's accepted range return 0 rather than raising an
' error. The file also holds pitch and base diameter geometry, simple state accessors and the
' per-mesh center distance extension lookup.
Imports System.Math
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports Microsoft.Win32

Partial Public Class Spur
    Inherits Materials
    ''' <summary>
    ''' Single array with data for each mesh position.
    ''' </summary>
    Private m_dblCenterDistanceExtension() As Double
    ''' <summary>
    ''' Backs intAGMA_Class. It is held as the AGMA type and converted to and from Integer by that
    ''' property, so every tolerance getter below reads the class through it.
    ''' </summary>
    Private m_strAGMA_Class As AGMA
    ''' <summary>
    ''' Shared, so all Spur instances read and write one planet count. intPlanets narrows its
    ''' Integer value into this Short, and a value outside the Short range raises an overflow on
    ''' set.
    ''' </summary>
    Private Shared m_intPlanets As Short
    ''' <summary>
    ''' These three fields are excluded from runtime serialization, so a deserialized gear has them
    ''' at False or 0 until they are set again.
    ''' </summary>
    <NonSerialized>
    Private m_blnUpdatingCenterDistance As Boolean
    <NonSerialized>
    Private m_intStep As Integer
    <NonSerialized>
    Private m_intTrochoidPoint As Integer

    ''' <summary>
    ''' Total index tolerance for the pitch-based classes 5 through 15. The value is rounded by
    ''' Tolerance.gtRound and scaled by Inch, and any class, virtual tooth count or normal pitch
    ''' outside the accepted table returns 0.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblTotalIndexTolerance As Double
        Get
            Dim TotalIndexTotale As Double
            Dim CalcVbTotalIndexToleranc As Double

            ' gear quality is outside the tolerance range, or the other criteria is not met
            If (intAGMA_Class < 5) Then
                TotalIndexTotale = 0.0R
            ElseIf (intNumberOfTeethVitrual < 6.0R) Then
                TotalIndexTotale = 0.0R
            ElseIf (dblNormalPitch < 12.0R) And (intAGMA_Class = 5) Then
                TotalIndexTotale = 0.0R
            ElseIf dblNormalPitch < 0.5 And intAGMA_Class > 5 And intAGMA_Class < 15 Then
                TotalIndexTotale = 0.0R
            ElseIf (dblNormalPitch < 20.0R) And intAGMA_Class = 15 Then
                TotalIndexTotale = 0.0R
            ElseIf intAGMA_Class > 15 Then
                TotalIndexTotale = 0.0R
            ElseIf dblNormalPitch > 120 Then
                TotalIndexTotale = 0.0R
            Else
                ' The upper tooth limit is the smaller of 1200 and 200 times the normal pitch. For
                ' pitch 4 that is 800, so 801 virtual teeth give 0.
                Dim z As Double = 1200.0R
                If 200.0R * dblNormalPitch < z Then
                    z = 200.0R * dblNormalPitch
                End If
                If intNumberOfTeethVitrual > z Then
                    TotalIndexTotale = 0.0R
                Else
                    ' Each of the three tooth-count bands uses its own constant and exponents.
                    ' Above 32 teeth the count drops out and only pitch and class remain.
                    If intNumberOfTeethVitrual <= 20.0R Then
                        ' The 1.4^(8 - class) term changes the tolerance by a factor of 1.4 per
                        ' class step: class 8 gives 1, class 10 about 0.51 and class 6 about 1.96.
                        CalcVbTotalIndexToleranc = 54.7R * Math.Pow(intNumberOfTeethVitrual, -0.24R) * Math.Pow(dblNormalPitch, -0.24R) * Math.Pow(1.4R, 8 - intAGMA_Class)
                    ElseIf intNumberOfTeethVitrual > 20.0R And intNumberOfTeethVitrual <= 32.0R Then
                        CalcVbTotalIndexToleranc = 38.2R * Math.Pow(intNumberOfTeethVitrual, -0.13R) * Math.Pow(dblNormalPitch, -0.23R) * Math.Pow(1.4R, 8 - intAGMA_Class)
                    ElseIf intNumberOfTeethVitrual > 32.0R Then
                        CalcVbTotalIndexToleranc = 25.0R * Math.Pow(dblNormalPitch, -0.24R) * Math.Pow(1.4R, 8 - intAGMA_Class)
                    End If

                    ' Rounding happens before the Inch scaling, so the rounding step applies to
                    ' the unscaled table value.
                    CalcVbTotalIndexToleranc = Tolerance.gtRound(CalcVbTotalIndexToleranc)
                    TotalIndexTotale = CalcVbTotalIndexToleranc * Inch
                End If
            End If
            Return TotalIndexTotale
        End Get
    End Property
    ''' <summary>
    ''' Total composite tolerance. It uses the same validity gates and tooth limit as
    ''' dblTotalIndexTolerance and returns 0 whenever a gate fails.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblTotalCompositeTolerance As Double
        Get

            Dim TotCompositeTol As Double
            Dim z As Double
            Dim VbCompositeTolerance As Double
            Dim dT6 As Double

            If intAGMA_Class < 5 Then
                TotCompositeTol = 0
            ElseIf intNumberOfTeethVitrual < 6.0R Then
                TotCompositeTol = 0
            ElseIf (dblNormalPitch < 12.0R) And (intAGMA_Class = 5) Then
                TotCompositeTol = 0
            ElseIf (dblNormalPitch < 0.5) And (intAGMA_Class > 5) And (intAGMA_Class < 15) Then
                TotCompositeTol = 0
            ElseIf (dblNormalPitch < 20.0R) And (intAGMA_Class = 15) Then
                TotCompositeTol = 0
            ElseIf intAGMA_Class > 15 Then
                TotCompositeTol = 0
            ElseIf dblNormalPitch > 120 Then
                TotCompositeTol = 0
            Else
                z = 1200.0R
                If (200.0R * dblNormalPitch) < z Then
                    z = 200.0R * dblNormalPitch
                End If
                If intNumberOfTeethVitrual > z Then
                    TotCompositeTol = 0
                Else
                    ' dT6 depends only on pitch, and 10 - dT6 feeds a 1.16 power. At pitch 10, dT6
                    ' is 5.0337 - 0.5153 = 4.5184, so the factor is 1.16^5.4816.
                    dT6 = 5.0337R * Formulas.Log10(dblNormalPitch) - 0.5153R
                    ' Small tooth counts use the fixed 20.2 in place of the tooth count. At pitch
                    ' 20 or above an extra correction is subtracted; it is zero at pitch exactly
                    ' 20, so the two branches meet there.
                    If (intNumberOfTeethVitrual <= 20.2) And (dblNormalPitch >= 20.0R) Then
                        ' The correction uses intNumberOfTeeth, not the virtual count. With pitch
                        ' above 20 and fewer than 20 teeth the product is negative, so subtracting
                        ' it raises the tolerance.
                        VbCompositeTolerance = 15.0R * (Math.Pow((20.2R / dblNormalPitch), (0.24R * Math.Pow(dblNormalPitch, -0.15R))) * Math.Pow(1.16R, (10.0R - dT6)) * Math.Pow(1.4R, (8 - intAGMA_Class))) - 0.075 * (20.0R - dblNormalPitch) * (20 - intNumberOfTeeth) / dblNormalPitch
                    ElseIf (intNumberOfTeethVitrual <= 20.2) And (dblNormalPitch < 20.0R) Then
                        VbCompositeTolerance = 15.0R * (Math.Pow((20.2R / dblNormalPitch), (0.24R * Math.Pow(dblNormalPitch, -0.15R))) * Math.Pow(1.16R, (10.0R - dT6)) * Math.Pow(1.4R, (8 - intAGMA_Class)))

                    ElseIf intNumberOfTeethVitrual > 20.2R Then
                        ' Above 20.2 virtual teeth, the virtual count itself replaces 20.2 and the
                        ' lead constant becomes 14.5.
                        VbCompositeTolerance = 14.5R * (Math.Pow((CDbl(intNumberOfTeethVitrual) / dblNormalPitch), (0.24R * Math.Pow(dblNormalPitch, -0.15R))) * Math.Pow(1.16R, (10.0R - dT6)) * Math.Pow(1.4R, (8 - intAGMA_Class)))
                    End If

                    VbCompositeTolerance = Tolerance.gtRound(VbCompositeTolerance)
                    TotCompositeTol = VbCompositeTolerance * Inch

                End If
            End If
            Return TotCompositeTol
        End Get
    End Property
    ''' <summary>
    ''' Tooth thickness tolerance whose source depends on Gear_Standard and class. DIN 867 reads a
    ''' stored value, class 0 takes nominal thickness minus minimum thickness, classes 1 to 99
    ''' compute from a thickness code and pitch, and class 100 or above gives 0.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblToothThicknessTolerance As Double
        Get
            Dim dblCoefficient As Double
            Dim K As Double
            Dim ToothThicknessTolerance As Double
            Dim DIN_E_To_H_Tolerance_factor As Double
            Select Case Gear_Standard

                Case Spur.Standards.DIN_867
                    If strDINToleranceSeries.ToUpper = "none".ToUpper Then
                    End If
                    ' The stored DIN value is divided by 1000, so an entry of 50 yields 0.05.
                    ToothThicknessTolerance = intDINToothThicknessTolerance / 1000

                Case Else
                    If intAGMA_Class = 0 Then
                        ' With no class set, the tolerance is the span between the nominal and
                        ' minimum tooth thickness.
                        ToothThicknessTolerance = dblToothThickness - dblToothThicknessMinimum


                    ElseIf intAGMA_Class < 100 Then 'AGMA 2000 A88/AGMA 390.03
                        Dim dblPitchLine As Double = dblNormalPitch
                        Dim Grade As Integer = AGMA_Class

                        ' Each thickness code accepts only certain grades and a normal pitch
                        ' window; a grade or pitch outside it jumps to NullResult and returns 0. A
                        ' code other than A to D skips these checks and leaves the factor at 0,
                        ' which makes the multiplier below 2.
                        Select Case Code_Tooth_Thickness

                            Case Spur.ToothThicknessCode.A
                                ' The code factor sets the 2^(1 - factor) multiplier used below: A
                                ' gives 1, B 0.5, C 0.25 and D 0.125, so each letter halves the
                                ' tolerance.
                                DIN_E_To_H_Tolerance_factor = 1

                                If Grade = 3 Or Grade = 4 Then
                                    If (dblPitchLine < 0.5) Or (dblPitchLine > 5.08) Then GoTo NullResult
                                ElseIf Grade = 5 Then
                                    If (dblPitchLine < 0.5) Or (dblPitchLine > 8.4667) Then GoTo NullResult
                                ElseIf Grade = 6 Then
                                    If (dblPitchLine < 0.5) Or (dblPitchLine > 32) Then GoTo NullResult
                                ElseIf Grade > 6 Then
                                    If (dblPitchLine < 0.5) Or (dblPitchLine > 127) Then GoTo NullResult
                                Else
                                    GoTo NullResult
                                End If

                            Case Spur.ToothThicknessCode.B
                                DIN_E_To_H_Tolerance_factor = 2


                                If Grade = 5 Then
                                    If (dblPitchLine < 2) Or (dblPitchLine > 8.4667) Then GoTo NullResult
                                ElseIf Grade = 6 Then
                                    If (dblPitchLine < 2) Or (dblPitchLine > 32) Then GoTo NullResult
                                ElseIf Grade > 6 Then
                                    If (dblPitchLine < 2) Or (dblPitchLine > 127) Then GoTo NullResult
                                Else
                                    GoTo NullResult
                                End If

                            Case Spur.ToothThicknessCode.C
                                DIN_E_To_H_Tolerance_factor = 3

                                ' Code C with grade 6 accepts only pitch 20 to 32; grades 7 to 15
                                ' accept pitch 2 to 127.
                                If Grade = 6 Then
                                    If (dblPitchLine < 20) Or (dblPitchLine > 32) Then GoTo NullResult
                                ElseIf (Grade >= 7) And (Grade <= 15) Then
                                    If (dblPitchLine < 2) Or (dblPitchLine > 127) Then GoTo NullResult
                                Else
                                    GoTo NullResult
                                End If

                            Case Spur.ToothThicknessCode.D
                                DIN_E_To_H_Tolerance_factor = 4

                                ' Code D has no upper grade bound here. It needs grade 7 or more
                                ' and a pitch from 8.4667 to 127.
                                If dblPitchLine < 8.4667 Then
                                    GoTo NullResult
                                ElseIf dblPitchLine > 127 Then
                                    GoTo NullResult
                                ElseIf Grade < 7 Then
                                    GoTo NullResult
                                End If

                        End Select


                        ' Units 0 treats dblPitchLine as a diametral pitch, scales by Inch and
                        ' rounds to 4 places. Other units convert it to a module K = 25.4 / pitch
                        ' and round to 3 places without Inch.
                        If Units = 0 Then    'AGMA 2000 A88/AGMA 390.03

                            ' A pitch outside 0.5 to 120 matches no band and leaves dblCoefficient
                            ' at 0, so the result is 0. Example: pitch 10 with code A gives
                            ' 0.02634 * 10^-0.8, about 0.004175, before the Inch scaling.
                            If (0.5 <= dblPitchLine) And (dblPitchLine < 6) Then
                                dblCoefficient = 0.03769 * Math.Pow(2, (1.0R - CDbl(DIN_E_To_H_Tolerance_factor))) * Math.Pow(dblPitchLine, -1)
                            ElseIf (6 <= dblPitchLine) And (dblPitchLine < 48) Then
                                dblCoefficient = 0.02634 * Math.Pow(2, (1.0R - CDbl(DIN_E_To_H_Tolerance_factor))) * Math.Pow(dblPitchLine, -0.8)
                            ElseIf (48 <= dblPitchLine) And (dblPitchLine <= 120) Then
                                dblCoefficient = 0.01215 * Math.Pow(2, (1.0R - CDbl(DIN_E_To_H_Tolerance_factor))) * Math.Pow(dblPitchLine, -0.6)
                            End If

                            ToothThicknessTolerance = Math.Round((dblCoefficient * Inch), 4)

                        Else                                            'AGMA 2000 A88/AGMA 390.03

                            ' Example: pitch 12.7 gives K = 2, which falls in the middle band, and
                            ' code A yields 0.0503 * 2^0.8, about 0.0876, rounded to 0.088. A K
                            ' outside 0.2 to 50 leaves the coefficient at 0.
                            K = 25.4 / dblPitchLine
                            If (50 >= K) And (K > 4) Then
                                dblCoefficient = 0.0377 * Math.Pow(2, (1 - DIN_E_To_H_Tolerance_factor)) * K
                            ElseIf (4 >= (25.4 / dblPitchLine)) And ((25.4 / dblPitchLine) > 0.5) Then
                                dblCoefficient = 0.0503 * Math.Pow(2, (1 - DIN_E_To_H_Tolerance_factor)) * Math.Pow(K, 0.8)
                            ElseIf ((0.5 >= K) And (K >= 0.2)) Then
                                dblCoefficient = 0.0443 * Math.Pow(2, (1 - DIN_E_To_H_Tolerance_factor)) * Math.Pow(K, 0.6)
                            End If

                            ToothThicknessTolerance = Math.Round(dblCoefficient, 3)

                        End If

                    Else
                        ToothThicknessTolerance = 0
                    End If

            End Select
            Return ToothThicknessTolerance
' Every GoTo NullResult lands here. The normal path returns before reaching this label.
NullResult:
            Return 0
        End Get
    End Property
    ''' <summary>
    ''' dT is the major diameter scaled by 25.4 / Inch, less twice the normal module, and it is the
    ''' diameter input for all the tolerances with class above 100. Example: a scaled diameter of
    ''' 104 with module 2 gives 100.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dbldT As Double
        Get
            Return dblMajorDiameter / Inch * 25.4 - 2 * dblNormalModule
        End Get
    End Property
    <Category("j Tolerances ANSI/AGMA 2015-1-A01"),
       Description("dT")>
    Public ReadOnly Property Diameter_Tolerance As String
        Get
            Dim dblDiameter_Tolerance As String
            If AGMA_Class >= 102 And AGMA_Class <= 111 Then ' grades 2 through 11
                ' In inch units dT is divided by 25.4 before formatting, and the format string
                ' appends the unit text.
                If LengthUnits = "in" Then
                    dblDiameter_Tolerance = Format(dbldT / 25.4, strDecimals + LengthUnits)
                Else
                    dblDiameter_Tolerance = Format(dbldT, strDecimals + LengthUnits)
                End If
            Else
                dblDiameter_Tolerance = "n/a"
            End If
            Return dblDiameter_Tolerance
        End Get
    End Property
    ''' <summary>
    ''' Single pitch deviation tolerance for classes above 100. A base value built from module and
    ''' dT is multiplied by sqrt(2)^(class - 105) and rounded; a dT outside 5 to 10000 gives 0.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblSinglePitchDeviationTolerance As Double
        Get
            Dim TptT As Double
            Dim ATptT As Double
            If intAGMA_Class > 100 Then

                ' Example: module 2 and dT 100 give 0.6 + 0.3 + 5.2 = 6.1 before scaling. Class
                ' 107 doubles this to 12.2, and class 103 halves it to 3.05.
                If (5 <= dbldT) And (dbldT <= 400) Then
                    ATptT = 0.3 * dblNormalModule + 0.003 * dbldT + 5.2
                    ' Only the exact text " mm" selects micrometres. Any other LengthUnits value
                    ' takes the inch path, which converts by Inch / 25.4, rounds in inch mode and
                    ' then divides by 1000.
                    If LengthUnits = " mm" Then
                        TptT = Formulas.RoundingAGMA2015(ATptT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)), "um")
                    Else
                        TptT = Formulas.RoundingAGMA2015(ATptT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
                    End If
                ElseIf (400 <= dbldT) And (dbldT <= 10000) Then
                    ' A dT of exactly 400 is caught by the first band because that band is tested
                    ' first. Both bands give 0.3m + 6.4 at dT 400, so the switch to a square root
                    ' is continuous.
                    ATptT = 0.3 * dblNormalModule + 0.12 * Math.Sqrt(dbldT) + 4
                    If LengthUnits = " mm" Then
                        TptT = Formulas.RoundingAGMA2015(ATptT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)), "um")
                    Else
                        TptT = Formulas.RoundingAGMA2015(ATptT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
                    End If
                Else
                    TptT = 0
                End If
            Else
                TptT = 0
            End If
            Return TptT
        End Get
    End Property
    ''' <summary>
    ''' Display wrapper: for classes above 100 it reads the Double getter and formats it with inch
    ''' or micrometre unit text; other classes show n/a. Each tolerance below repeats this pattern.
    ''' </summary>
    <Category("j Tolerances ANSI/AGMA 2015-1-A01"),
    Description("fptT")>
    Public ReadOnly Property Single_Pitch_Deviation_Tolerance As String
        Get
            Dim TptT As Double
            Dim dblSinglePitchDeviation_Tolerance As String
            If intAGMA_Class > 100 Then

                TptT = dblSinglePitchDeviationTolerance

                If LengthUnits = "in" Then
                    dblSinglePitchDeviation_Tolerance = Format(TptT, strDecimals & "0in")
                Else
                    dblSinglePitchDeviation_Tolerance = Format(TptT, "0.0um")
                End If

            Else
                dblSinglePitchDeviation_Tolerance = "n/a"
            End If
            Return dblSinglePitchDeviation_Tolerance
        End Get
    End Property
    ''' <summary>
    ''' Cumulative pitch deviation tolerance, with the same structure and dT bands as the single
    ''' pitch version but larger coefficients. Example: module 2 and dT 100 give 0.6 + 3 + 20 = 23.6
    ''' before the class factor.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblCumulativePitchDeviationTolerance As Double
        Get
            Dim FptT As Double
            Dim AFptT As Double

            If intAGMA_Class > 100 Then
                If (5 <= dbldT) And (dbldT <= 400) Then
                    AFptT = 0.3 * dblNormalModule + 0.03 * dbldT + 20
                    If LengthUnits = " mm" Then
                        FptT = Formulas.RoundingAGMA2015(AFptT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)), "um")
                    Else
                        FptT = Formulas.RoundingAGMA2015(AFptT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
                    End If
                ElseIf (400 <= dbldT) And (dbldT <= 10000) Then
                    ' At dT 400 both bands give 0.3m + 32, so the change of formula is continuous.
                    AFptT = 0.3 * dblNormalModule + 1.25 * Math.Sqrt(dbldT) + 7
                    If LengthUnits = " mm" Then
                        FptT = Formulas.RoundingAGMA2015(AFptT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)), "um")
                    Else
                        FptT = Formulas.RoundingAGMA2015(AFptT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
                    End If
                Else
                    FptT = 0
                End If
            Else
                FptT = 0
            End If
            Return FptT
        End Get
    End Property
    <Category("j Tolerances ANSI/AGMA 2015-1-A01"),
    Description("FpT")>
    Public ReadOnly Property Cumulative_Pitch_Deviation_Tolerance As String
        Get
            Dim FptT As Double
            Dim strCumulative_Pitch_Deviation_Tolerance As String
            If intAGMA_Class > 100 Then

                FptT = dblCumulativePitchDeviationTolerance

                If LengthUnits = "in" Then
                    strCumulative_Pitch_Deviation_Tolerance = Format(FptT, strDecimals & "0in")
                Else
                    strCumulative_Pitch_Deviation_Tolerance = Format(FptT, "0.0um")
                End If

            Else
                strCumulative_Pitch_Deviation_Tolerance = "n/a"
            End If
            Return strCumulative_Pitch_Deviation_Tolerance
        End Get
    End Property
    ''' <summary>
    ''' Tooth-to-tooth single flank composite tolerance. Unlike the pitch tolerances it applies no
    ''' dT range check. Example: module 2 and dT 100 give 0.06 + 0.3 + 2 = 2.36 before the class
    ''' factor.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblSingleFlankCompositeToleranceT2T As Double
        Get
            Dim FitcT As Double
            Dim Ai As Double

            If intAGMA_Class > 100 Then
                Ai = 0.03 * dblNormalModule + 0.003 * dbldT + 2
                If LengthUnits = " mm" Then
                    FitcT = Formulas.RoundingAGMA2015(Ai * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)), "um")
                Else
                    FitcT = Formulas.RoundingAGMA2015(Ai * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
                End If
            Else
                FitcT = 0
            End If
            Return FitcT
        End Get
    End Property
    <Category("j Tolerances ANSI/AGMA 2015-1-A01"),
   Description("fisT tooth to tooth")>
    Public ReadOnly Property Single_Flank_Composite_Tolerance_T2T As String
        Get
            Dim FitcT As Double
            Dim strSingle_Flank_Composite_Tolerance_T2T As String
            If intAGMA_Class > 100 Then
                FitcT = dblSingleFlankCompositeToleranceT2T

                If LengthUnits = "in" Then
                    strSingle_Flank_Composite_Tolerance_T2T = Format(FitcT, strDecimals & "0in")
                Else
                    strSingle_Flank_Composite_Tolerance_T2T = Format(FitcT, "0.0um")
                End If

            Else
                strSingle_Flank_Composite_Tolerance_T2T = "n/a"
            End If
            Return strSingle_Flank_Composite_Tolerance_T2T
        End Get
    End Property

    ''' <summary>
    ''' Total single flank composite tolerance, built from square roots of module and dT. Example:
    ''' module 4 and dT 100 give 6.4 + 2.2 + 0.7 = 9.3 before the class factor.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblSingleFlankCompositeToleranceTotal As Double
        Get
            Dim FisT As Double
            Dim AFisT As Double
            If intAGMA_Class > 100 Then
                AFisT = 3.2 * Math.Sqrt(dblNormalModule) + 0.22 * Math.Sqrt(dbldT) + 0.7
                If LengthUnits = " mm" Then
                    FisT = Formulas.RoundingAGMA2015(AFisT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)), "um")
                Else
                    FisT = Formulas.RoundingAGMA2015(AFisT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
                End If
            Else
                FisT = 0
            End If
            Return FisT

        End Get
    End Property
    <Category("j Tolerances ANSI/AGMA 2015-1-A01"),
     Description("FisT")>
    Public ReadOnly Property Single_Flank_Composite_Tolerance_Total As String
        Get
            Dim FisT As Double
            Dim strSingle_Flank_Composite_Tolerance_Total As String
            If intAGMA_Class > 100 Then
                FisT = dblSingleFlankCompositeToleranceTotal

                If LengthUnits = "in" Then
                    strSingle_Flank_Composite_Tolerance_Total = Format(FisT, strDecimals & "0in")
                Else
                    strSingle_Flank_Composite_Tolerance_Total = Format(FisT, "0.0um")
                End If

            Else
                strSingle_Flank_Composite_Tolerance_Total = "n/a"
            End If
            Return strSingle_Flank_Composite_Tolerance_Total
        End Get
    End Property

    ''' <summary>
    ''' Total profile tolerance for classes above 100, scaled and rounded like the others. Example:
    ''' module 4 and dT 100 give 9.3 before the class factor; class 106 multiplies that by about
    ''' 1.414.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblProfileToleranceTotal As Double
        Get
            Dim FaT As Double
            Dim AFaT As Double

            If intAGMA_Class > 100 Then
                AFaT = 3.2 * Math.Sqrt(dblNormalModule) + 0.22 * Math.Sqrt(dbldT) + 0.7
                If LengthUnits = " mm" Then
                    FaT = Formulas.RoundingAGMA2015(AFaT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)), "um")
                Else
                    FaT = Formulas.RoundingAGMA2015(AFaT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
                End If
            Else
                FaT = 0
            End If
            Return FaT

        End Get
    End Property
    <Category("j Tolerances ANSI/AGMA 2015-1-A01"),
    Description("FaT")>
    Public ReadOnly Property Profile_Tolerance_Total As String
        Get
            Dim FaT As Double
            Dim strProfile_Tolerance_Total As String
            If intAGMA_Class > 100 Then
                FaT = dblProfileToleranceTotal

                If LengthUnits = "in" Then
                    strProfile_Tolerance_Total = Format(FaT, strDecimals & "0in")
                Else
                    strProfile_Tolerance_Total = Format(FaT, "0.0um")

                End If
            Else
                strProfile_Tolerance_Total = "n/a"
            End If
            Return strProfile_Tolerance_Total
        End Get
    End Property
    ''' <summary>
    ''' Profile slope tolerance. Example: module 4 and dT 100 give 4 + 1.4 + 0.5 = 5.9 before the
    ''' class factor.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblProfileSlopeTolerance As Double
        Get
            Dim fHaT As Double
            Dim AfHaT As Double
            If intAGMA_Class > 100 Then
                AfHaT = 2 * Math.Sqrt(dblNormalModule) + 0.14 * Math.Sqrt(dbldT) + 0.5
                If LengthUnits = " mm" Then
                    fHaT = Formulas.RoundingAGMA2015(AfHaT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)), "um")
                Else
                    fHaT = Formulas.RoundingAGMA2015(AfHaT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
                End If
            Else
                fHaT = 0
            End If
            Return fHaT

        End Get
    End Property
    <Category("j Tolerances ANSI/AGMA 2015-1-A01"),
    Description("fHaT")>
    Public ReadOnly Property Profile_Slope_Tolerance As String
        Get
            Dim fHaT As Double
            Dim strProfile_Slope_Tolerance As String
            If intAGMA_Class > 100 Then

                fHaT = dblProfileSlopeTolerance

                If LengthUnits = "in" Then
                    strProfile_Slope_Tolerance = Format(fHaT, strDecimals & "0in")
                Else
                    strProfile_Slope_Tolerance = Format(fHaT, "0.0um")
                End If
            Else
                strProfile_Slope_Tolerance = "n/a"
            End If
            Return strProfile_Slope_Tolerance
        End Get
    End Property
    ''' <summary>
    ''' Profile form tolerance. Example: module 4 and dT 100 give 5 + 1.7 + 0.5 = 7.2 before the
    ''' class factor.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblProfileFormTolerance As Double
        Get
            Dim ffaT As Double
            Dim AffaT As Double

            If intAGMA_Class > 100 Then
                AffaT = 2.5 * Math.Sqrt(dblNormalModule) + 0.17 * Math.Sqrt(dbldT) + 0.5
                If LengthUnits = " mm" Then
                    ffaT = Formulas.RoundingAGMA2015(AffaT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)), "um")
                Else
                    ffaT = Formulas.RoundingAGMA2015(AffaT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
                End If
            Else
                ffaT = 0
            End If
            Return ffaT

        End Get
    End Property
    <Category("j Tolerances ANSI/AGMA 2015-1-A01"),
    Description("ffaT")>
    Public ReadOnly Property Profile_Form_Tolerance As String
        Get
            Dim ffaT As Double
            Dim strProfile_Form_Tolerance As String
            If intAGMA_Class > 100 Then

                ffaT = dblProfileFormTolerance

                If LengthUnits = "in" Then
                    strProfile_Form_Tolerance = Format(ffaT, strDecimals & "0in")
                Else
                    strProfile_Form_Tolerance = Format(ffaT, "0.0um")
                End If
            Else
                strProfile_Form_Tolerance = "n/a"
            End If
            Return strProfile_Form_Tolerance
        End Get
    End Property
    ''' <summary>
    ''' The helix tolerances apply four gates in turn: dblModule from 0.5 to 50, tooth count from 5
    ''' up to the smaller of 1000 and 10000 / normal module, dT from 5 to 4000, and face width
    ''' scaled by 25.4 / Inch from 4 to 1000. Failing any gate returns 0.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblHelixToleranceTotal As Double
        Get
            Dim FbetaT As Double
            Dim AFbetaT As Double

            If intAGMA_Class > 100 Then
                If (0.5 <= dblModule) And (dblModule <= 50) Then
                    ' Example: normal module 2 gives 5000, which is capped to 1000. Module 20
                    ' gives 500, so a 600-tooth gear gets 0.
                    Dim z1 As Double = (10000.0R / dblNormalModule)
                    Dim z As Double
                    If z1 < 1000 Then
                        z = z1
                    Else
                        z = 1000
                    End If
                    If (5 <= intNumberOfTeeth) And (intNumberOfTeeth <= z) Then
                        If (5 <= dbldT) And (dbldT <= 4000) Then
                            If (4 <= dblFaceWidth / Inch * 25.4) And (dblFaceWidth / Inch * 25.4 <= 1000) Then
                                ' Example: dT 100 and a scaled face width of 25 give 1 + 3.15 +
                                ' 4.2 = 8.35 before the class factor.
                                AFbetaT = 0.1 * Math.Sqrt(dbldT) + 0.63 * Math.Sqrt(dblFaceWidth / Inch * 25.4) + 4.2
                                If LengthUnits = " mm" Then
                                    FbetaT = Formulas.RoundingAGMA2015(AFbetaT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)), "um")
                                Else
                                    FbetaT = Formulas.RoundingAGMA2015(AFbetaT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
                                End If
                            Else
                                FbetaT = 0
                            End If
                        Else
                            FbetaT = 0
                        End If
                    Else
                        FbetaT = 0
                    End If
                Else
                    FbetaT = 0
                End If
            Else
                FbetaT = 0
            End If
            Return FbetaT
        End Get
    End Property
    <Category("j Tolerances ANSI/AGMA 2015-1-A01"),
           Description("FBT")>
    Public ReadOnly Property Helix_Tolerance_Total As String
        Get
            Dim FbetaT As Double
            Dim strHelix_Tolerance_Total As String
            If intAGMA_Class > 100 Then

                FbetaT = dblHelixToleranceTotal

                If LengthUnits = "in" Then
                    strHelix_Tolerance_Total = Format(FbetaT, strDecimals & "0in")
                Else
                    strHelix_Tolerance_Total = Format(FbetaT, "0.0um")
                End If
            Else
                strHelix_Tolerance_Total = "n/a"
            End If
            Return strHelix_Tolerance_Total
        End Get

    End Property
    ''' <summary>
    ''' Helix slope tolerance, with the same gates as dblHelixToleranceTotal and smaller
    ''' coefficients. Example: dT 100 and face width 25 give 0.7 + 2.25 + 3 = 5.95.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblHelixSlopeTolerance As Double
        Get
            Dim fHBetaT As Double
            Dim AfHBetaT As Double

            If intAGMA_Class > 100 Then
                If (0.5 <= dblModule) And (dblModule <= 50) Then
                    Dim z1 As Double = (10000 / dblNormalModule)
                    Dim z As Double
                    If z1 < 1000 Then
                        z = z1
                    Else
                        z = 1000
                    End If
                    If (5 <= intNumberOfTeeth) And (intNumberOfTeeth <= z) Then
                        If (5 <= dbldT) And (dbldT <= 4000) Then
                            If (4 <= dblFaceWidth / Inch * 25.4) And (dblFaceWidth / Inch * 25.4 <= 1000) Then
                                AfHBetaT = 0.07 * Math.Sqrt(dbldT) + 0.45 * Math.Sqrt(dblFaceWidth / Inch * 25.4) + 3
                                If LengthUnits = " mm" Then
                                    fHBetaT = Formulas.RoundingAGMA2015(AfHBetaT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)), "um")
                                Else
                                    fHBetaT = Formulas.RoundingAGMA2015(AfHBetaT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
                                End If
                            Else
                                fHBetaT = 0
                            End If
                        Else
                            fHBetaT = 0
                        End If
                    Else
                        fHBetaT = 0
                    End If
                Else
                    fHBetaT = 0
                End If
            Else
                fHBetaT = 0
            End If
            Return fHBetaT
        End Get
    End Property
    <Category("j Tolerances ANSI/AGMA 2015-1-A01"),
    Description("fHBT")>
    Public ReadOnly Property Helix_Slope_Tolerance As String
        Get
            Dim fHBetaT As Double
            Dim strHelix_Slope_Tolerance As String
            If intAGMA_Class > 100 Then

                fHBetaT = dblHelixSlopeTolerance

                If LengthUnits = "in" Then
                    strHelix_Slope_Tolerance = Format(fHBetaT, strDecimals & "0in")
                Else
                    strHelix_Slope_Tolerance = Format(fHBetaT, "0.0um")
                End If
            Else
                strHelix_Slope_Tolerance = "n/a"
            End If
            Return strHelix_Slope_Tolerance
        End Get
    End Property
    ''' <summary>
    ''' Helix form tolerance, gated exactly like the other helix tolerances. Its base of 0.07
    ''' sqrt(dT) + 0.45 sqrt(face) + 3 gives 5.95 for dT 100 and face width 25.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblHelixFormTolerance As Double
        Get
            Dim ffBetaT As Double
            Dim AffBetaT As Double

            If intAGMA_Class > 100 Then
                If (0.5 <= dblModule) And (dblModule <= 50) Then
                    Dim z1 As Double = (10000.0R / dblNormalModule)
                    Dim z As Double
                    If z1 < 1000 Then
                        z = z1
                    Else
                        z = 1000
                    End If
                    If (5 <= intNumberOfTeeth) And (intNumberOfTeeth <= z) Then
                        If (5 <= dbldT) And (dbldT <= 4000) Then
                            If (4 <= dblFaceWidth / Inch * 25.4) And (dblFaceWidth / Inch * 25.4 <= 1000) Then
                                AffBetaT = 0.07 * Math.Sqrt(dbldT) + 0.45 * Math.Sqrt(dblFaceWidth / Inch * 25.4) + 3
                                If LengthUnits = " mm" Then
                                    ffBetaT = Formulas.RoundingAGMA2015(AffBetaT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)), "um")
                                Else
                                    ffBetaT = Formulas.RoundingAGMA2015(AffBetaT * Math.Pow(Math.Sqrt(2), (intAGMA_Class - 105)) * Inch / 25.4, "in") / 1000
                                End If
                            Else
                                ffBetaT = 0
                            End If
                        Else
                            ffBetaT = 0
                        End If
                    Else
                        ffBetaT = 0
                    End If
                Else
                    ffBetaT = 0
                End If
            Else
                ffBetaT = 0
            End If
            Return ffBetaT
        End Get
    End Property
    <Category("j Tolerances ANSI/AGMA 2015-1-A01"),
    Description("ffBT")>
    Public ReadOnly Property Helix_Form_Tolerance As String
        Get
            Dim ffBetaT As Double
            Dim strHelix_Form_Tolerance As String
            If intAGMA_Class > 100 Then

                ffBetaT = dblHelixFormTolerance

                If LengthUnits = "in" Then
                    strHelix_Form_Tolerance = Format(ffBetaT, strDecimals & "0in")
                Else
                    strHelix_Form_Tolerance = Format(ffBetaT, "0.0um")
                End If

            Else
                strHelix_Form_Tolerance = "n/a"
            End If
            Return strHelix_Form_Tolerance
        End Get
    End Property
    ''' <summary>
    ''' Integer view of the stored class. Values 1 to 99 drive the pitch-based tolerances and values
    ''' above 100 the module-based ones, while 0 selects the thickness-difference path in
    ''' dblToothThicknessTolerance.
    ''' </summary>
    <Browsable(False)>
    Public Property intAGMA_Class() As Integer
        Get
            Return m_strAGMA_Class
        End Get
        Set(value As Integer)
            m_strAGMA_Class = value
        End Set
    End Property
    <Browsable(False)>
    Public Property intStep() As Integer
        Get
            Return m_intStep
        End Get
        Set(ByVal value As Integer)
            m_intStep = value
        End Set
    End Property
    <Browsable(False)>
    Public Property intPlanets() As Integer
        Get
            Return m_intPlanets
        End Get
        Set(ByVal value As Integer)
            m_intPlanets = value
        End Set
    End Property

    <Browsable(False)>
    Public Property intTrochoidPoint() As Integer
        Get
            Return m_intTrochoidPoint
        End Get
        Set(ByVal value As Integer)
            m_intTrochoidPoint = value
        End Set
    End Property

    ''' <summary>
    ''' Racks report 0; otherwise the value is teeth / diametral pitch * Inch. The setter
    ''' back-solves the normal pitch instead, dividing by dblHelicalFactor, so the next read derives
    ''' the diameter from the new pitch.
    ''' </summary>
    <Browsable(False)>
    Public Property dblPitchDiameter As Double
        Get
            If External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                Return 0.0R
            Else
                Return Me.intNumberOfTeeth / Me.dblDiametralPitch * Inch
            End If

        End Get
        Set(value As Double)
            dblNormalPitch = Me.intNumberOfTeeth / value * Inch / dblHelicalFactor
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblPitchDiameterMM As Double
        Get
            ' Metric units return dblPitchDiameter unchanged; otherwise the value is multiplied by
            ' 25.4.
            If (Units = ciUnits.Metric) Then
                Return dblPitchDiameter
            Else
                Return dblPitchDiameter * 25.4
            End If
        End Get
    End Property

    ''' <summary>
    ''' Pitch diameter in the normal plane, taken from the normal pitch; racks give 0.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblNormalPitchDiameter As Double
        Get
            If External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                Return 0.0R
            Else
                Return Me.intNumberOfTeeth / Me.dblNormalPitch * Inch
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblBaseDiameter As Double
        Get
            If External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                Return 0.0R
            Else
                ' dblPressureAngle is converted from degrees. At 20 degrees the base diameter is
                ' about 0.9397 of the pitch diameter.
                Return dblPitchDiameter * Cos(dblPressureAngle * (PI / 180.0R))
            End If

        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblNormalBaseDiameter As Double
        Get
            ' There is no rack check here, but a rack's normal pitch diameter is 0, so this also
            ' yields 0.
            Return Cos(dblNormalPressureAngle * (PI / 180.0R)) * dblNormalPitchDiameter
        End Get
    End Property

    <Browsable(False)>
    Public Property blnUpdatingCenterDistance() As Boolean
        Get
            Return m_blnUpdatingCenterDistance
        End Get
        Set(ByVal value As Boolean)
            m_blnUpdatingCenterDistance = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored extension for one mesh position. An index at or past the array end, or a
    ''' locked actual center distance, gives 0 instead of the stored value.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblCenterDistanceExtension(ByVal Instance As Short) As Double
        Get
            If m_dblCenterDistanceExtension.Length > Instance Then
                If blnLockCenterDistanceActual Then
                    Return 0
                Else
                    Return m_dblCenterDistanceExtension(Instance)
                End If
            Else
                Return 0
            End If
        End Get
    End Property

End Class
