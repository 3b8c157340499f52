' Derives the main dimensions of a chain sprocket (tooth width for the strand count, outside
' diameter, minimum hub diameter, the corner radius r4 and the root diameter) from the chain
' selection and tooth count held on the object. Chain_Number drives every choice: some properties
' match it against named ChainNumber values, others against numeric ranges such as 29–38, 45–66,
' 67–74 and 75–83, so the numeric order of those values matters. dblSprocketWidth reads a
' three-slot table indexed by intMultiStrandFactor, OD uses MHD for one range, and MHD uses r4.
' Values are recomputed on each read, except the width table, which keeps its contents between
' reads.
Imports System.Math
Imports System.ComponentModel

<Serializable()> Partial Public Class Sprocket
    Inherits HubBore


    ''' <summary>
    ''' Width table indexed 1 to 3 by intMultiStrandFactor; slot 0 is never written here, and
    ''' entries persist between reads of dblSprocketWidth.
    ''' </summary>
    Dim m_dblSprocketWidth() As Double
    ''' <summary>
    ''' Holds the last value given to the OD setter, and is also overwritten with the diameter
    ''' computed in the range 67–74 branch of the OD getter.
    ''' </summary>
    Dim m_OD As Double



    ''' <summary>
    ''' Hidden from a PropertyGrid by Browsable(False), like every property here. Fills the width
    ''' table for the selected chain and returns the slot for the strand count; for example
    ''' ANSI_40__ISO_08A_Chain with two strands reads slot 2, 0.275 * Inch.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblSprocketWidth As Double
        Get

            ' Cases are tested in order, so the named entries listed above Case Is < 45 are
            ' matched before that catch-all is reached.
            Select Case Chain_Number
                ' Zero leaves the table as it is, so the returned width is whatever an earlier
                ' read stored.
                Case 0
                        'do nothing
                Case ChainNumber.ANSI_25__ISO_04C_Chain
                    ' Slots 1, 2 and 3 narrow slightly as the strand count grows, here 0.110,
                    ' 0.106 and 0.096 times Inch.
                    m_dblSprocketWidth(1) = 0.11 * Inch
                    m_dblSprocketWidth(2) = 0.106 * Inch
                    m_dblSprocketWidth(3) = 0.096 * Inch

                Case ChainNumber.ANSI_35__ISO_06C_Chain
                    m_dblSprocketWidth(1) = 0.169 * Inch
                    m_dblSprocketWidth(2) = 0.163 * Inch
                    m_dblSprocketWidth(3) = 0.15 * Inch

                Case ChainNumber.ANSI_41__ISO_085_Chain
                    m_dblSprocketWidth(1) = 0.226 * Inch
                    m_dblSprocketWidth(2) = 0.226 * Inch
                    m_dblSprocketWidth(3) = 0.226 * Inch

                Case ChainNumber.ANSI_40__ISO_08A_Chain
                    m_dblSprocketWidth(1) = 0.284 * Inch
                    m_dblSprocketWidth(2) = 0.275 * Inch
                    m_dblSprocketWidth(3) = 0.256 * Inch

                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_084
                    m_dblSprocketWidth(1) = 0.084 * Inch
                    m_dblSprocketWidth(2) = 0.084 * Inch
                    m_dblSprocketWidth(3) = 0.084 * Inch

                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_110
                    m_dblSprocketWidth(1) = 0.11 * Inch
                    m_dblSprocketWidth(2) = 0.11 * Inch
                    m_dblSprocketWidth(3) = 0.11 * Inch

                Case ChainNumber.ANSI_50__ISO_10A_Chain
                    m_dblSprocketWidth(1) = 0.343 * Inch
                    m_dblSprocketWidth(2) = 0.332 * Inch
                    m_dblSprocketWidth(3) = 0.31 * Inch

                Case ChainNumber.ANSI_60__ISO_12A_Chain
                    m_dblSprocketWidth(1) = 0.459 * Inch
                    m_dblSprocketWidth(2) = 0.444 * Inch
                    m_dblSprocketWidth(3) = 0.418 * Inch

                Case ChainNumber.ANSI_80__ISO_16A_Chain
                    m_dblSprocketWidth(1) = 0.575 * Inch
                    m_dblSprocketWidth(2) = 0.556 * Inch
                    m_dblSprocketWidth(3) = 0.526 * Inch

                Case ChainNumber.ANSI_100__ISO_20A
                    m_dblSprocketWidth(1) = 0.692 * Inch
                    m_dblSprocketWidth(2) = 0.669 * Inch
                    m_dblSprocketWidth(3) = 0.633 * Inch

                Case ChainNumber.ANSI_120__ISO_24AChain
                    m_dblSprocketWidth(1) = 0.924 * Inch
                    m_dblSprocketWidth(2) = 0.894 * Inch
                    m_dblSprocketWidth(3) = 0.848 * Inch

                Case ChainNumber.ANSI_140__ISO_28A_Chain
                    m_dblSprocketWidth(1) = 0.924 * Inch
                    m_dblSprocketWidth(2) = 0.894 * Inch
                    m_dblSprocketWidth(3) = 0.848 * Inch

                Case ChainNumber.ANSI_160__ISO_32A_Chain
                    m_dblSprocketWidth(1) = 1.156 * Inch
                    m_dblSprocketWidth(2) = 1.119 * Inch
                    m_dblSprocketWidth(3) = 1.063 * Inch

                Case ChainNumber.ANSI_180_Chain
                    m_dblSprocketWidth(1) = 1.302 * Inch
                    m_dblSprocketWidth(2) = 1.259 * Inch
                    m_dblSprocketWidth(3) = 1.198 * Inch

                Case ChainNumber.ANSI_200__ISO_40A_Chain
                    m_dblSprocketWidth(1) = 1.389 * Inch
                    m_dblSprocketWidth(2) = 1.344 * Inch
                    m_dblSprocketWidth(3) = 1.278 * Inch

                Case ChainNumber.ANSI_240__ISO_48A_Chain
                    m_dblSprocketWidth(1) = 1.738 * Inch
                    m_dblSprocketWidth(2) = 1.682 * Inch
                    m_dblSprocketWidth(3) = 1.602 * Inch

                ' Each double pitch entry uses the same three widths as the single pitch entry
                ' with matching digits, for example 2040 and 2042 match ANSI 40, 2120 and 2122
                ' match ANSI 120.
                Case ChainNumber.ANSI_2040_C2040_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.284 * Inch
                    m_dblSprocketWidth(2) = 0.275 * Inch
                    m_dblSprocketWidth(3) = 0.256 * Inch

                Case ChainNumber.ANSI_2042_C2042_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.284 * Inch
                    m_dblSprocketWidth(2) = 0.275 * Inch
                    m_dblSprocketWidth(3) = 0.256 * Inch

                Case ChainNumber.ANSI_2050_C2050_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.343 * Inch
                    m_dblSprocketWidth(2) = 0.332 * Inch
                    m_dblSprocketWidth(3) = 0.31 * Inch

                Case ChainNumber.ANSI_2052_C2052_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.343 * Inch
                    m_dblSprocketWidth(2) = 0.332 * Inch
                    m_dblSprocketWidth(3) = 0.31 * Inch

                Case ChainNumber.ANSI_2060_C2060_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.459 * Inch
                    m_dblSprocketWidth(2) = 0.444 * Inch
                    m_dblSprocketWidth(3) = 0.418 * Inch

                Case ChainNumber.ANSI_2062_C2062_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.459 * Inch
                    m_dblSprocketWidth(2) = 0.444 * Inch
                    m_dblSprocketWidth(3) = 0.418 * Inch

                Case ChainNumber.ANSI_2080_C2080_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.575 * Inch
                    m_dblSprocketWidth(2) = 0.556 * Inch
                    m_dblSprocketWidth(3) = 0.526 * Inch

                Case ChainNumber.ANSI_2082_C2082_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.575 * Inch
                    m_dblSprocketWidth(2) = 0.556 * Inch
                    m_dblSprocketWidth(3) = 0.526 * Inch

                Case ChainNumber.ANSI_2100_C2100_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.692 * Inch
                    m_dblSprocketWidth(2) = 0.669 * Inch
                    m_dblSprocketWidth(3) = 0.633 * Inch

                Case ChainNumber.ANSI_2102_C2102_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.692 * Inch
                    m_dblSprocketWidth(2) = 0.669 * Inch
                    m_dblSprocketWidth(3) = 0.633 * Inch

                Case ChainNumber.ANSI_2120_C2120_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.924 * Inch
                    m_dblSprocketWidth(2) = 0.894 * Inch
                    m_dblSprocketWidth(3) = 0.848 * Inch

                Case ChainNumber.ANSI_2122_C2122_Double_Pitch_Chain
                    m_dblSprocketWidth(1) = 0.924 * Inch
                    m_dblSprocketWidth(2) = 0.894 * Inch
                    m_dblSprocketWidth(3) = 0.848 * Inch

                ' Any value below 45 not matched by a case above lands here and leaves the table
                ' unchanged, so the previous width is returned.
                Case Is < 45
                        'do nothing

                Case ChainNumber.DIN_03_8187_1
                    ' DIN entries scale T instead of using fixed widths; with T = 10 the three
                    ' slots become 9.3, 9.1 and 8.8.
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_04_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_05B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_06B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_081_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_082_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_083_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_084_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_085_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_08B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_10B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_12B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_16B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_20B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_24B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_28B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_32B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_40B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_48B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_56B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_64B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.DIN_72B_1_8187_1
                    m_dblSprocketWidth(1) = T * 0.93
                    m_dblSprocketWidth(2) = T * 0.91
                    m_dblSprocketWidth(3) = T * 0.88

                Case ChainNumber.ASME_B29_10M_1997_No_2010
                    ' ASME B29 entries use 0.95 * T for every slot, so the strand count does not
                    ' change the width.
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case ChainNumber.ASME_B29_10M_1997_No_2512
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case ChainNumber.ASME_B29_10M_1997_No_2814
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case ChainNumber.ASME_B29_10M_1997_No_3315
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case ChainNumber.ASME_B29_10M_1997_No_3618
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case ChainNumber.ASME_B29_10M_1997_No_4020
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case ChainNumber.ASME_B29_10M_1997_No_4824
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case ChainNumber.ASME_B29_10M_1997_No_5628
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case ChainNumber.ASME_B29_15M_1997_No_2915_10
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case ChainNumber.ASME_B29_15M_1997_No_2915_20
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case ChainNumber.ASME_B29_15M_1997_No_2915_30
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case ChainNumber.ASME_B29_15M_1997_No_2915_40
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case ChainNumber.ASME_B29_15M_1997_No_2915_50
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case ChainNumber.ASME_B29_15M_1997_No_2915_60
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case ChainNumber.ASME_B29_15M_1997_No_2915_70
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case ChainNumber.ASME_B29_15M_1997_No_2915_80
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case ChainNumber.ASME_B29_15M_1997_No_2915_90
                    m_dblSprocketWidth(1) = T * 0.95
                    m_dblSprocketWidth(2) = T * 0.95
                    m_dblSprocketWidth(3) = T * 0.95

                Case Else
                    ' Any other value shows a critical message box, then execution still continues
                    ' to the Return below and yields the existing table entry.
                    MsgBox("Chain type not found.", MsgBoxStyle.Critical)
            End Select

            ' intMultiStrandFactor returns only 1, 2 or 3, so the index stays within the slots
            ' this getter writes.
            Return m_dblSprocketWidth(intMultiStrandFactor)

        End Get
    End Property


#Region "OD of sprocket"
    ''' <summary>
    ''' Picks a formula family from the numeric range of Chain_Number and computes the outside
    ''' diameter afresh on every read; the points p1 to r3 and the angle a are only filled in by the
    ''' range 67–74 branch.
    ''' </summary>
    <Browsable(False)>
    Public Property OD As Double
        Get

            Dim p1, p2, p3 As PointF
            Dim r1, r2, r3 As PointF
            Dim points As PointF
            Dim a As Single
            ' b is True and serves as the second Case label in the Pointed_Tooth selects below, so
            ' those branches run when Pointed_Tooth is True.
            Dim b As Boolean = True

            Dim dblN As Double
            Dim dblResult As Double

            If Chain_Number >= 45 And Chain_Number <= 66 Then
                ' Example: pitch diameter 100, chain pitch 12.7 and roller diameter 8.51 give 100
                ' + 15.875 - 8.51 = 107.365.
                dblResult = dblPitchDiameter + (1.25 * dblChainPitch) - dblRollerDiameter
            ElseIf Chain_Number >= 29 And Chain_Number <= 38 Then
                ' For this range the outside diameter equals MHD, which for values 29 to 44 is
                ' dblSC_E plus twice dblSC_TipRadius.
                dblResult = MHD
            ElseIf Chain_Number >= 75 And Chain_Number <= 83 Then
                ' Pitch times the cotangent of pi over the tooth count, plus Umax; with 20 teeth
                ' cot(9°) is about 6.314, so pitch 12.7 and Umax 2 give about 82.19.
                dblResult = Formulas.Cotan(PI / intNumberofTeeth) * dblChainPitch + Umax
            ElseIf Chain_Number >= 67 And Chain_Number <= 74 Then
                ' The helper fills the profile points through its arguments; only r3 is used
                ' afterwards.
                GetASME_B29_10_15_Points(p1, p2, p3, r1, r2, r3, points, a)
                ' Angle of r3 measured from the Y axis, less pi over the tooth count, which
                ' expresses r3 relative to a radial line turned by that half angular pitch.
                Dim dblAlpha As Single = ATan(r3.X / r3.Y) - (PI / intNumberofTeeth)
                ' h is the perpendicular distance of r3 from that radial line.
                Dim h As Single = Sin(dblAlpha) * Sqrt((r3.X ^ 2) + (r3.Y ^ 2))
                ' Distance along the line from the foot of that perpendicular to a circle of
                ' radius dblRt around r3; if h exceeds dblRt the square root gives NaN and so does
                ' the diameter.
                Dim dblF As Single = Sqrt((dblRt ^ 2) - h ^ 2)
                ' Projection of r3 onto the line plus that distance gives the tip radius, doubled
                ' for the diameter; the result is also kept in m_OD.
                m_OD = 2 * (Sqrt((r3.X ^ 2) + (r3.Y ^ 2)) * Cos(dblAlpha) + dblF)
                dblResult = m_OD
            Else

                ' All remaining Chain_Number values use the roller chain formulas, split into
                ' single and double pitch sprockets.
                If Not bSprocketDoublePitch Then

                    ' F squared less the square of (1.4 times roller diameter minus half the
                    ' pitch); only the pointed tooth formulas use it.
                    dblN = (F ^ 2) - (((1.4 * dblRollerDiameter) - (dblChainPitch / 2)) ^ 2)

                    ' Only a positive value is rooted; zero or a negative difference is kept as is
                    ' and enters the pointed tooth sum unchanged.
                    If dblN > 0 Then dblN = Sqrt(dblN)

                    Select Case Pointed_Tooth
                        Case False
                            ' Example with 20 teeth and pitch 12.7: 12.7 * (0.6 + 6.314) is about
                            ' 87.80.
                            dblResult = dblChainPitch * (0.6 + (1 / Tan(PI / intNumberofTeeth)))

                        ' Pitch times cot(pi/z), plus cos(pi/z) times (twice the seat radius less
                        ' the roller diameter), plus twice dblN.
                        Case b
                            'Tan = Sin / Cos
                            dblResult = (dblChainPitch * (1 / Tan(PI / intNumberofTeeth))) + (Cos(PI / intNumberofTeeth) * ((dblSeatRadius * 2) - dblRollerDiameter)) + (dblN * 2)
                    End Select

                Else

                    dblN = (F ^ 2) - (((1.4 * dblRollerDiameter) - (dblChainPitch / 2)) ^ 2)

                    If dblN > 0 Then dblN = Sqrt(dblN)

                    ' Double pitch sprockets split on Double_Pitch_Single_Duty: single duty keeps
                    ' the full pitch with a 0.4 factor, the other case uses half the pitch with
                    ' 0.6.
                    If Double_Pitch_Single_Duty Then

                        Select Case Pointed_Tooth
                            Case False
                                dblResult = dblChainPitch * (0.4 + (1 / Tan(PI / intNumberofTeeth)))

                            Case b
                                'Tan = Sin / Cos
                                dblResult = (dblChainPitch * (1 / Tan(PI / intNumberofTeeth))) + (Cos(PI / intNumberofTeeth) * ((dblSeatRadius * 2) - dblRollerDiameter)) + (dblN * 2)
                        End Select

                    Else

                        Select Case Pointed_Tooth
                            Case False
                                ' Same form as the single pitch case but on half the chain pitch;
                                ' 20 teeth and pitch 25.4 give 12.7 * 6.914, about 87.80.
                                dblResult = (dblChainPitch / 2) * (0.6 + (1 / Tan(PI / intNumberofTeeth)))

                            Case b
                                'Tan = Sin / Cos
                                dblResult = ((dblChainPitch / 2) * (1 / Tan(PI / intNumberofTeeth))) + (Cos(PI / intNumberofTeeth) * ((dblSeatRadius * 2) - dblRollerDiameter)) + (dblN * 2)
                        End Select

                    End If

                End If

            End If

            Return dblResult

        End Get
        Set(value As Double)
            ' Only writes m_OD; the getter computes its result from the chain and tooth data.
            m_OD = value
        End Set
    End Property
#End Region

#Region "Minimum Hub Diameter"
    ''' <summary>
    ''' Minimum hub diameter chosen by Chain_Number range; every value of 45 and above uses the
    ''' plate depth formula, including the ranges that OD handles with other formulas.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property MHD As Double
        Get

            Dim N As Double

            If Chain_Number >= 45 Then

                ' 360/z/2 degrees converted to radians equals pi/z, so this is pitch * cot(pi/z)
                ' less 1.05 times the plate depth, twice r4 and a fixed clearance; with 20 teeth
                ' the angle is 9°.
                N = (dblChainPitch * Formulas.Cotan(360 / intNumberofTeeth / 2 * (PI / 180))) - (1.05 * dblPlateDepthG) - (2 * r4) - (0.03937007874015748 * Inch)

            ElseIf Chain_Number >= 29 Then

                ' Values 29 to 44 add dblSC_E to twice dblSC_TipRadius, both computed from this
                ' sprocket.
                N = dblSC_E(Me) + (dblSC_TipRadius(Me) * 2)


            Else

                If Not bSprocketDoublePitch Then

                    ' Example: 20 teeth and pitch 12.7 give 12.7 * (6.314 - 1), about 67.49, less
                    ' 0.03 * Inch.
                    N = (dblChainPitch * ((1 / Tan(PI / intNumberofTeeth)) - 1)) - (0.03 * Inch)

                Else

                    ' Double pitch sprockets use half the chain pitch in the same expression.
                    N = ((dblChainPitch / 2) * ((1 / Tan(PI / intNumberofTeeth)) - 1)) - (0.03 * Inch)

                End If

            End If
            Return N

        End Get
    End Property
#End Region

#Region "r4"
    ''' <summary>
    ''' Corner radius chosen from four bands of chain pitch; MHD subtracts twice this value.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property r4 As Double
        Get

            ' Bands are upper-inclusive and tested in order, so a pitch of exactly 9.525 takes the
            ' first band and anything above 38.1 takes the last.
            Select Case dblChainPitch

                Case Is <= 9.525
                    ' Assigning to the property name inside its own getter sets the value the
                    ' getter returns.
                    r4 = 0.015748031496062995 * Inch
                Case Is <= 19.05
                    r4 = 0.023622047244094488 * Inch
                Case Is <= 38.1
                    r4 = 0.03149606299212599 * Inch
                Case Else
                    r4 = 0.03937007874015748 * Inch
            End Select

        End Get
    End Property
#End Region

#Region "Multistrand Selector"
    ''' <summary>
    ''' Maps the strand count to a width table slot: 1 stays 1, 2 and 3 give 2, 4 or more give 3.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property intMultiStrandFactor As Integer
        Get

            Select Case intNumberOfStrands
                Case 1
                    Return 1
                Case 2, 3
                    Return 2
                Case Is > 3
                    Return 3
                ' Zero or negative strand counts fall back to slot 1 rather than failing.
                Case Else
                    Return 1
            End Select

        End Get
    End Property
#End Region

    <Browsable(False)>
    Public ReadOnly Property dblSprocketRootDiameter As Double
        Get
            ' Pitch diameter less roller diameter; 81.2 and 7.92 give 73.28.
            Return dblPitchDiameter - dblRollerDiameter
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dbl41Adder As Double
        Get
            ' A fixed 0.003 * Inch allowance that does not depend on chain, teeth or strands.
            Return 0.003 * Inch
        End Get
    End Property


End Class
