Imports System.ComponentModel

Partial Public Class Sprocket
    Inherits HubBore
#Region "Member Variables"

    ''' <summary>
    ''' Compared directly in the g fallback, separately from the Chain_Number property used by the
    ''' Select Case blocks.
    ''' </summary>
    Private m_intChainNumber As ChainNumber

    ''' <summary>
    ''' Holds the two per-chain reference values returned by the K default property; only elements 0
    ''' and 1 are written.
    ''' </summary>
    Private m_K() As System.Double

    ''' <summary>
    ''' Element 0 caches g and element 1 caches h1; each getter overwrites its element on every
    ''' read.
    ''' </summary>
    Private m_dblStream() As Double
#End Region
#Region "Methods"
#End Region
#Region "Properties"
    ''' <summary>
    ''' Browsable(False) hides this from the PropertyGrid, so it is reached only from code.
    ''' </summary>
    <Browsable(False)>
    Public Property h1() As Double
        Get
            ' Every read recomputes h1 from the chain and stores it in m_dblStream(1), so a value
            ' written through the setter survives only for Special_geometry_ASA.
            Select Case Chain_Number
                ' Cases are matched top to bottom: the listed ANSI single and double pitch chains
                ' take fixed inch values scaled by Inch, and the two ANSI 40 variants use OD. The
                ' ASME chains derive h1 from g, and Special_geometry_ASA keeps the stored value.
                ' Every other chain, the DIN chains included, falls to the pitch formula at the
                ' end.
                Case ChainNumber.ANSI_25__ISO_04C_Chain
                    ' In the fixed ANSI rows h1 is always four times g for the same chain, e.g.
                    ' 0.03125 × 4 = 0.125, so change both tables together.
                    m_dblStream(1) = 0.125 * Inch

                ' ANSI 35 gives 0.1875 inch, four times its g of 0.046875 inch.
                Case ChainNumber.ANSI_35__ISO_06C_Chain
                    m_dblStream(1) = 0.1875 * Inch

                ' ANSI 41 and ANSI 40 share both h1 (0.25 inch) and g (0.0625 inch), so in this
                ' file only K tells them apart: it is zero for ANSI 41 and 0.566 inch for ANSI 40.
                Case ChainNumber.ANSI_41__ISO_085_Chain
                    m_dblStream(1) = 0.25 * Inch

                Case ChainNumber.ANSI_40__ISO_08A_Chain
                    m_dblStream(1) = 0.25 * Inch

                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_084
                    ' Not from the table: half the difference between OD and dblPitchDiameter, so
                    ' it follows those values and changes when either does.
                    m_dblStream(1) = (OD - dblPitchDiameter) / 2

                ' Same formula as the 0.084 variant, so both variants give the same h1 for the
                ' same OD and dblPitchDiameter. No g call appears here, so m_dblStream(0) is not
                ' refreshed by this case.
                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_110
                    m_dblStream(1) = (OD - dblPitchDiameter) / 2

                ' From ANSI 40 through ANSI 240 the fixed h1 grows by 0.0625 inch for each 10 in
                ' the chain number, e.g. 50 gives 0.3125, 80 gives 0.5 and 240 gives 1.5. ANSI 25
                ' and 35 sit below that line.
                Case ChainNumber.ANSI_50__ISO_10A_Chain
                    m_dblStream(1) = 0.3125 * Inch

                Case ChainNumber.ANSI_60__ISO_12A_Chain
                    m_dblStream(1) = 0.375 * Inch

                Case ChainNumber.ANSI_80__ISO_16A_Chain
                    m_dblStream(1) = 0.5 * Inch

                ' ANSI_100__ISO_20A and ANSI_120__ISO_24AChain are spelled differently from their
                ' neighbours, so other code must use these enum names exactly as they stand.
                Case ChainNumber.ANSI_100__ISO_20A
                    m_dblStream(1) = 0.625 * Inch

                Case ChainNumber.ANSI_120__ISO_24AChain
                    m_dblStream(1) = 0.75 * Inch

                Case ChainNumber.ANSI_140__ISO_28A_Chain
                    m_dblStream(1) = 0.875 * Inch

                Case ChainNumber.ANSI_160__ISO_32A_Chain
                    m_dblStream(1) = 1 * Inch

                Case ChainNumber.ANSI_180_Chain
                    m_dblStream(1) = 1.125 * Inch

                Case ChainNumber.ANSI_200__ISO_40A_Chain
                    m_dblStream(1) = 1.25 * Inch

                Case ChainNumber.ANSI_240__ISO_48A_Chain
                    m_dblStream(1) = 1.5 * Inch

                ' Each double pitch chain reuses the h1 of its single pitch chain in pairs: 2040
                ' and 2042 take the ANSI 40 value of 0.25 inch, and so on up to 2120 and 2122,
                ' which take the ANSI 120 value of 0.75 inch.
                Case ChainNumber.ANSI_2040_C2040_Double_Pitch_Chain
                    m_dblStream(1) = 0.25 * Inch

                Case ChainNumber.ANSI_2042_C2042_Double_Pitch_Chain
                    m_dblStream(1) = 0.25 * Inch

                Case ChainNumber.ANSI_2050_C2050_Double_Pitch_Chain
                    m_dblStream(1) = 0.3125 * Inch

                Case ChainNumber.ANSI_2052_C2052_Double_Pitch_Chain
                    m_dblStream(1) = 0.3125 * Inch

                Case ChainNumber.ANSI_2060_C2060_Double_Pitch_Chain
                    m_dblStream(1) = 0.375 * Inch

                Case ChainNumber.ANSI_2062_C2062_Double_Pitch_Chain
                    m_dblStream(1) = 0.375 * Inch

                Case ChainNumber.ANSI_2080_C2080_Double_Pitch_Chain
                    m_dblStream(1) = 0.5 * Inch

                Case ChainNumber.ANSI_2082_C2082_Double_Pitch_Chain
                    m_dblStream(1) = 0.5 * Inch

                Case ChainNumber.ANSI_2100_C2100_Double_Pitch_Chain
                    m_dblStream(1) = 0.625 * Inch

                Case ChainNumber.ANSI_2102_C2102_Double_Pitch_Chain
                    m_dblStream(1) = 0.625 * Inch

                Case ChainNumber.ANSI_2120_C2120_Double_Pitch_Chain
                    m_dblStream(1) = 0.75 * Inch

                Case ChainNumber.ANSI_2122_C2122_Double_Pitch_Chain
                    m_dblStream(1) = 0.75 * Inch

                Case ChainNumber.ASME_B29_10M_1997_No_2010
                    ' Reads g, which also refreshes m_dblStream(0). With a 2 inch sprocket width,
                    ' g = 0.24 inch and h1 = 0.24 × 3.732 = 0.89568 inch; at the 0.38 inch cap h1
                    ' = 1.41816 inch.
                    m_dblStream(1) = g * 3.732

                ' Repeated unchanged in all 17 ASME cases, so a change to the 3.732 factor must be
                ' made in each one. Because g is read here, the result moves with dblSprocketWidth
                ' until g reaches its cap.
                Case ChainNumber.ASME_B29_10M_1997_No_2512
                    m_dblStream(1) = g * 3.732

                Case ChainNumber.ASME_B29_10M_1997_No_2814
                    m_dblStream(1) = g * 3.732

                Case ChainNumber.ASME_B29_10M_1997_No_3315
                    m_dblStream(1) = g * 3.732

                Case ChainNumber.ASME_B29_10M_1997_No_3618
                    m_dblStream(1) = g * 3.732

                Case ChainNumber.ASME_B29_10M_1997_No_4020
                    m_dblStream(1) = g * 3.732

                Case ChainNumber.ASME_B29_10M_1997_No_4824
                    m_dblStream(1) = g * 3.732

                Case ChainNumber.ASME_B29_10M_1997_No_5628
                    m_dblStream(1) = g * 3.732

                ' The B29.15M chains share g and this factor with the B29.10M chains, so for equal
                ' sprocket width both groups give the same h1. In this file only Umax differs
                ' between them, since K is zero for both.
                Case ChainNumber.ASME_B29_15M_1997_No_2915_10
                    m_dblStream(1) = g * 3.732

                Case ChainNumber.ASME_B29_15M_1997_No_2915_20
                    m_dblStream(1) = g * 3.732

                Case ChainNumber.ASME_B29_15M_1997_No_2915_30
                    m_dblStream(1) = g * 3.732

                Case ChainNumber.ASME_B29_15M_1997_No_2915_40
                    m_dblStream(1) = g * 3.732

                Case ChainNumber.ASME_B29_15M_1997_No_2915_50
                    m_dblStream(1) = g * 3.732

                Case ChainNumber.ASME_B29_15M_1997_No_2915_60
                    m_dblStream(1) = g * 3.732

                Case ChainNumber.ASME_B29_15M_1997_No_2915_70
                    m_dblStream(1) = g * 3.732

                Case ChainNumber.ASME_B29_15M_1997_No_2915_80
                    m_dblStream(1) = g * 3.732

                Case ChainNumber.ASME_B29_15M_1997_No_2915_90
                    m_dblStream(1) = g * 3.732

                ' No assignment, so this returns whatever m_dblStream(1) last held, normally the
                ' value given to the setter.
                Case ChainNumber.Special_geometry_ASA

                Case Else
                    ' Equal to Sqrt(g × (2 × P − g)) with P = dblChainPitch. With g = 0.1 × P the
                    ' ArcCos argument is 0.9 and h1 ≈ 0.4359 × P; with the 0.075 × P DIN value it
                    ' is about 0.3800 × P. Needs a nonzero pitch and g no larger than 2 × P.
                    m_dblStream(1) = g / Math.Tan(Formulas.ArcCos((dblChainPitch - g) / dblChainPitch) / 2)
            End Select
            ' On the pitch formula and ASME paths the call to g has already refreshed
            ' m_dblStream(0), so after such a read both cached elements match the current chain.
            Return m_dblStream(1)
        End Get
        Set(value As Double)
            ' Ignored on the next read unless the chain is Special_geometry_ASA.
            m_dblStream(1) = value
        End Set
    End Property
    ''' <summary>
    ''' Read-only per-chain length scaled by Inch. Unlike h1 and g it caches nothing and has no
    ''' setter, and nothing else in this file reads it. A zero result just means the chain is not
    ''' one of the B29.15M entries.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property Umax() As Double
        Get
            ' Only the B29.15M chains have an entry; every other chain, including
            ' Special_geometry_ASA, returns 0.
            Select Case Chain_Number
                ' Values rise in steps shared by neighbouring chains: 10 and 20 give 1.18 inch, 30
                ' and 40 give 1.31, 50 through 80 give 1.56, and 90 alone gives 2.06.
                Case ChainNumber.ASME_B29_15M_1997_No_2915_10
                    Return 1.18 * Inch

                Case ChainNumber.ASME_B29_15M_1997_No_2915_20
                    Return 1.18 * Inch

                Case ChainNumber.ASME_B29_15M_1997_No_2915_30
                    Return 1.31 * Inch

                Case ChainNumber.ASME_B29_15M_1997_No_2915_40
                    Return 1.31 * Inch

                Case ChainNumber.ASME_B29_15M_1997_No_2915_50
                    Return 1.56 * Inch

                Case ChainNumber.ASME_B29_15M_1997_No_2915_60
                    Return 1.56 * Inch

                Case ChainNumber.ASME_B29_15M_1997_No_2915_70
                    Return 1.56 * Inch

                Case ChainNumber.ASME_B29_15M_1997_No_2915_80
                    Return 1.56 * Inch

                Case ChainNumber.ASME_B29_15M_1997_No_2915_90
                    ' The largest entry. A chain added to the B29.15M group needs its own case
                    ' here, or it returns 0 through Case Else.
                    Return 2.06 * Inch

                ' Also reached by Special_geometry_ASA, which has stored values in h1 and g but
                ' none here.
                Case Else
                    Return 0
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-chain value that h1 builds on. The ASME cases of h1 multiply it by 3.732 and h1's pitch
    ''' formula uses it directly, so changing a g entry for those chains also changes h1. The fixed
    ''' ANSI cases of h1 do not read it.
    ''' </summary>
    <Browsable(False)>
    Public Property g() As Double
        Get

            ' Recomputed and cached in m_dblStream(0) on each read, as h1 does with its own
            ' element.
            Select Case Chain_Number
                Case ChainNumber.ANSI_25__ISO_04C_Chain
                    ' Each fixed value here is one quarter of the h1 entry for the same chain;
                    ' double pitch chains share the values of their single pitch counterparts.
                    m_dblStream(0) = 0.03125 * Inch

                ' ANSI 35 gives 0.046875 inch, i.e. 3/64, a quarter of its h1 of 0.1875.
                Case ChainNumber.ANSI_35__ISO_06C_Chain
                    m_dblStream(0) = 0.046875 * Inch

                Case ChainNumber.ANSI_41__ISO_085_Chain
                    m_dblStream(0) = 0.0625 * Inch

                ' ANSI 40 takes 1/16 inch; its two variants below use much smaller values.
                Case ChainNumber.ANSI_40__ISO_08A_Chain
                    m_dblStream(0) = 0.0625 * Inch

                ' The 0.084 and 0.110 variants are exceptions to the quarter rule. Their h1 is
                ' computed from OD, so 0.018 and 0.024 inch stand on their own and do not track
                ' h1.
                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_084
                    m_dblStream(0) = 0.018 * Inch

                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_110
                    m_dblStream(0) = 0.024 * Inch

                Case ChainNumber.ANSI_50__ISO_10A_Chain
                    m_dblStream(0) = 0.078125 * Inch

                Case ChainNumber.ANSI_60__ISO_12A_Chain
                    m_dblStream(0) = 0.09375 * Inch

                Case ChainNumber.ANSI_80__ISO_16A_Chain
                    m_dblStream(0) = 0.125 * Inch

                Case ChainNumber.ANSI_100__ISO_20A
                    m_dblStream(0) = 0.15625 * Inch

                Case ChainNumber.ANSI_120__ISO_24AChain
                    m_dblStream(0) = 0.1875 * Inch

                Case ChainNumber.ANSI_140__ISO_28A_Chain
                    m_dblStream(0) = 0.21875 * Inch

                ' ANSI 160 gives 0.25 inch. Along the fixed ANSI rows from ANSI 40 on, g grows by
                ' 1/64 inch (0.015625) for each 10 in the chain number, e.g. 40 gives 0.0625, 80
                ' gives 0.125 and 240 gives 0.375.
                Case ChainNumber.ANSI_160__ISO_32A_Chain
                    m_dblStream(0) = 0.25 * Inch

                Case ChainNumber.ANSI_180_Chain
                    m_dblStream(0) = 0.28125 * Inch

                Case ChainNumber.ANSI_200__ISO_40A_Chain
                    m_dblStream(0) = 0.3125 * Inch

                Case ChainNumber.ANSI_240__ISO_48A_Chain
                    m_dblStream(0) = 0.375 * Inch

                ' Double pitch pairs copy the single pitch g, as in h1: 2040 and 2042 both use the
                ' ANSI 40 value of 0.0625 inch.
                Case ChainNumber.ANSI_2040_C2040_Double_Pitch_Chain
                    m_dblStream(0) = 0.0625 * Inch

                Case ChainNumber.ANSI_2042_C2042_Double_Pitch_Chain
                    m_dblStream(0) = 0.0625 * Inch

                Case ChainNumber.ANSI_2050_C2050_Double_Pitch_Chain
                    m_dblStream(0) = 0.078125 * Inch

                Case ChainNumber.ANSI_2052_C2052_Double_Pitch_Chain
                    m_dblStream(0) = 0.078125 * Inch

                Case ChainNumber.ANSI_2060_C2060_Double_Pitch_Chain
                    m_dblStream(0) = 0.09375 * Inch

                Case ChainNumber.ANSI_2062_C2062_Double_Pitch_Chain
                    m_dblStream(0) = 0.09375 * Inch

                Case ChainNumber.ANSI_2080_C2080_Double_Pitch_Chain
                    m_dblStream(0) = 0.125 * Inch

                Case ChainNumber.ANSI_2082_C2082_Double_Pitch_Chain
                    m_dblStream(0) = 0.125 * Inch

                Case ChainNumber.ANSI_2100_C2100_Double_Pitch_Chain
                    m_dblStream(0) = 0.15625 * Inch

                Case ChainNumber.ANSI_2102_C2102_Double_Pitch_Chain
                    m_dblStream(0) = 0.15625 * Inch

                Case ChainNumber.ANSI_2120_C2120_Double_Pitch_Chain
                    m_dblStream(0) = 0.1875 * Inch

                Case ChainNumber.ANSI_2122_C2122_Double_Pitch_Chain
                    m_dblStream(0) = 0.1875 * Inch

                Case ChainNumber.ASME_B29_10M_1997_No_2010
                    ' Scales with sprocket width up to 0.38 inch, reached at a width of 0.38 /
                    ' 0.12 ≈ 3.167 inch. For example, 2 inch gives 0.24 inch and 4 inch gives
                    ' 0.48, cut to 0.38.
                    m_dblStream(0) = 0.12 * dblSprocketWidth
                    ' The product has no Inch factor, so dblSprocketWidth is used in the units it
                    ' already carries and compared against the Inch-scaled cap. There is no lower
                    ' bound, so a zero width gives g = 0 and then an ASME h1 of 0 × 3.732 = 0.
                    If m_dblStream(0) > 0.38 * Inch Then
                        m_dblStream(0) = 0.38 * Inch
                    End If

                ' The same compute-and-cap block is repeated for all 17 ASME cases, eight B29.10M
                ' and nine B29.15M, so changing 0.12 or 0.38 means editing each one.
                Case ChainNumber.ASME_B29_10M_1997_No_2512
                    m_dblStream(0) = 0.12 * dblSprocketWidth
                    If m_dblStream(0) > 0.38 * Inch Then
                        m_dblStream(0) = 0.38 * Inch
                    End If

                Case ChainNumber.ASME_B29_10M_1997_No_2814
                    m_dblStream(0) = 0.12 * dblSprocketWidth
                    If m_dblStream(0) > 0.38 * Inch Then
                        m_dblStream(0) = 0.38 * Inch
                    End If

                Case ChainNumber.ASME_B29_10M_1997_No_3315
                    m_dblStream(0) = 0.12 * dblSprocketWidth
                    If m_dblStream(0) > 0.38 * Inch Then
                        m_dblStream(0) = 0.38 * Inch
                    End If

                Case ChainNumber.ASME_B29_10M_1997_No_3618
                    m_dblStream(0) = 0.12 * dblSprocketWidth
                    If m_dblStream(0) > 0.38 * Inch Then
                        m_dblStream(0) = 0.38 * Inch
                    End If

                Case ChainNumber.ASME_B29_10M_1997_No_4020
                    m_dblStream(0) = 0.12 * dblSprocketWidth
                    If m_dblStream(0) > 0.38 * Inch Then
                        m_dblStream(0) = 0.38 * Inch
                    End If

                Case ChainNumber.ASME_B29_10M_1997_No_4824
                    m_dblStream(0) = 0.12 * dblSprocketWidth
                    If m_dblStream(0) > 0.38 * Inch Then
                        m_dblStream(0) = 0.38 * Inch
                    End If

                Case ChainNumber.ASME_B29_10M_1997_No_5628
                    m_dblStream(0) = 0.12 * dblSprocketWidth
                    If m_dblStream(0) > 0.38 * Inch Then
                        m_dblStream(0) = 0.38 * Inch
                    End If

                ' The B29.15M cases use exactly the same rule as B29.10M: a 3 inch width gives
                ' 0.36 inch, just under the cap.
                Case ChainNumber.ASME_B29_15M_1997_No_2915_10
                    m_dblStream(0) = 0.12 * dblSprocketWidth
                    If m_dblStream(0) > 0.38 * Inch Then
                        m_dblStream(0) = 0.38 * Inch
                    End If

                Case ChainNumber.ASME_B29_15M_1997_No_2915_20
                    m_dblStream(0) = 0.12 * dblSprocketWidth
                    If m_dblStream(0) > 0.38 * Inch Then
                        m_dblStream(0) = 0.38 * Inch
                    End If

                Case ChainNumber.ASME_B29_15M_1997_No_2915_30
                    m_dblStream(0) = 0.12 * dblSprocketWidth
                    If m_dblStream(0) > 0.38 * Inch Then
                        m_dblStream(0) = 0.38 * Inch
                    End If

                Case ChainNumber.ASME_B29_15M_1997_No_2915_40
                    m_dblStream(0) = 0.12 * dblSprocketWidth
                    If m_dblStream(0) > 0.38 * Inch Then
                        m_dblStream(0) = 0.38 * Inch
                    End If

                Case ChainNumber.ASME_B29_15M_1997_No_2915_50
                    m_dblStream(0) = 0.12 * dblSprocketWidth
                    If m_dblStream(0) > 0.38 * Inch Then
                        m_dblStream(0) = 0.38 * Inch
                    End If

                Case ChainNumber.ASME_B29_15M_1997_No_2915_60
                    m_dblStream(0) = 0.12 * dblSprocketWidth
                    If m_dblStream(0) > 0.38 * Inch Then
                        m_dblStream(0) = 0.38 * Inch
                    End If

                Case ChainNumber.ASME_B29_15M_1997_No_2915_70
                    m_dblStream(0) = 0.12 * dblSprocketWidth
                    If m_dblStream(0) > 0.38 * Inch Then
                        m_dblStream(0) = 0.38 * Inch
                    End If

                Case ChainNumber.ASME_B29_15M_1997_No_2915_80
                    m_dblStream(0) = 0.12 * dblSprocketWidth
                    If m_dblStream(0) > 0.38 * Inch Then
                        m_dblStream(0) = 0.38 * Inch
                    End If

                ' All nine 2915 chains share one g rule, so g alone cannot tell No_2915_10 from
                ' No_2915_90; only Umax and the chain number separate them.
                Case ChainNumber.ASME_B29_15M_1997_No_2915_90
                    m_dblStream(0) = 0.12 * dblSprocketWidth
                    If m_dblStream(0) > 0.38 * Inch Then
                        m_dblStream(0) = 0.38 * Inch
                    End If

                ' No assignment, so the value from the setter is returned, and h1 for this chain
                ' does not use it.
                Case ChainNumber.Special_geometry_ASA

                Case Else
                    ' DIN_082_8187_1 uses the smaller factor; every other chain that reaches this
                    ' branch uses 0.1. With a 12.7 pitch that gives 1.27, or 0.9525 for DIN_082.
                    If m_intChainNumber <> ChainNumber.DIN_082_8187_1 Then
                        ' Scaled from dblChainPitch with no Inch factor, so g follows the pitch in
                        ' whatever units it is held. The DIN chains other than DIN_082, and any
                        ' other chain not listed above, land here.
                        m_dblStream(0) = 0.1 * dblChainPitch
                    Else
                        ' 0.075 is three quarters of the 0.1 used for the other chains, so
                        ' DIN_082's g is 25% smaller at the same pitch.
                        m_dblStream(0) = 0.075 * dblChainPitch
                    End If
            End Select

            Return m_dblStream(0)
        End Get
        Set(value As Double)
            ' Kept only for Special_geometry_ASA; for any other chain the getter replaces it on
            ' the next read.
            m_dblStream(0) = value
        End Set
    End Property
    ''' <summary>
    ''' Index selects one of the two values, and only 0 and 1 are filled in. As the default
    ''' property, sprocket(i) reads it.
    ''' </summary>
    <Browsable(False)>
    Default Public ReadOnly Property K(ByVal Index As Integer) As System.Double
        Get
            ' Both values are rewritten on each read, so any case that assigns nothing returns the
            ' pair from the previous call.
            Select Case Chain_Number
                ' Every ANSI case writes index 0 first and then index 1 before the shared Return.
                ' Reading index 0 and then index 1 runs two full lookups, each rewriting the pair
                ' for the current chain.
                Case ChainNumber.ANSI_25__ISO_04C_Chain
                    m_K(0) = 0.252 * Inch
                    ' Index 1 is 0 for the smaller ANSI chains up to 50 and their double pitch
                    ' forms; from 60 upward both values are set.
                    m_K(1) = 0

                Case ChainNumber.ANSI_35__ISO_06C_Chain
                    m_K(0) = 0.399 * Inch
                    m_K(1) = 0

                ' ANSI 41 has no K values: both are zero, although it shares g and h1 with ANSI
                ' 40.
                Case ChainNumber.ANSI_41__ISO_085_Chain
                    m_K(0) = 0
                    m_K(1) = 0

                Case ChainNumber.ANSI_40__ISO_08A_Chain
                    m_K(0) = 0.566 * Inch
                    m_K(1) = 0

                ' The 0.084 and 0.110 variants reuse both K values of plain ANSI 40, even though
                ' their g and h1 differ from it.
                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_084
                    m_K(0) = 0.566 * Inch
                    m_K(1) = 0

                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_110
                    m_K(0) = 0.566 * Inch
                    m_K(1) = 0

                ' 0.0 * Inch is zero for any Inch, the same as the bare 0 used in the rows above.
                Case ChainNumber.ANSI_50__ISO_10A_Chain
                    m_K(0) = 0.713 * Inch
                    m_K(1) = 0.0 * Inch

                ' From ANSI 60 to ANSI 180, index 1 exceeds index 0 by about 0.13 inch, e.g. 1.028
                ' − 0.897 = 0.131 and 2.723 − 2.592 = 0.131.
                Case ChainNumber.ANSI_60__ISO_12A_Chain
                    m_K(0) = 0.897 * Inch
                    m_K(1) = 1.028 * Inch

                Case ChainNumber.ANSI_80__ISO_16A_Chain
                    m_K(0) = 1.153 * Inch
                    m_K(1) = 1.283 * Inch

                Case ChainNumber.ANSI_100__ISO_20A
                    m_K(0) = 1.408 * Inch
                    m_K(1) = 1.539 * Inch

                Case ChainNumber.ANSI_120__ISO_24AChain
                    m_K(0) = 1.789 * Inch
                    m_K(1) = 1.924 * Inch

                ' ANSI 140 index 0 equals ANSI 120 index 1, both 1.924 inch, so neighbouring rows
                ' overlap at that value.
                Case ChainNumber.ANSI_140__ISO_28A_Chain
                    m_K(0) = 1.924 * Inch
                    m_K(1) = 2.055 * Inch

                Case ChainNumber.ANSI_160__ISO_32A_Chain
                    m_K(0) = 2.305 * Inch
                    m_K(1) = 2.437 * Inch

                Case ChainNumber.ANSI_180_Chain
                    m_K(0) = 2.592 * Inch
                    m_K(1) = 2.723 * Inch

                ' The gap widens here: 3.083 − 2.817 = 0.266 inch for ANSI 200, and 3.985 − 3.458
                ' = 0.527 for ANSI 240.
                Case ChainNumber.ANSI_200__ISO_40A_Chain
                    m_K(0) = 2.817 * Inch
                    m_K(1) = 3.083 * Inch

                Case ChainNumber.ANSI_240__ISO_48A_Chain
                    m_K(0) = 3.458 * Inch
                    m_K(1) = 3.985 * Inch

                ' Double pitch pairs copy both K values of their single pitch chain: 2040 and 2042
                ' match ANSI 40, 2060 and 2062 match ANSI 60, and so on to 2120 and 2122, which
                ' match ANSI 120.
                Case ChainNumber.ANSI_2040_C2040_Double_Pitch_Chain
                    m_K(0) = 0.566 * Inch
                    m_K(1) = 0

                Case ChainNumber.ANSI_2042_C2042_Double_Pitch_Chain
                    m_K(0) = 0.566 * Inch
                    m_K(1) = 0

                Case ChainNumber.ANSI_2050_C2050_Double_Pitch_Chain
                    m_K(0) = 0.713 * Inch
                    m_K(1) = 0.0 * Inch

                Case ChainNumber.ANSI_2052_C2052_Double_Pitch_Chain
                    m_K(0) = 0.713 * Inch
                    m_K(1) = 0.0 * Inch

                ' First double pitch pair with a nonzero index 1, as ANSI 60 is for the single
                ' pitch chains.
                Case ChainNumber.ANSI_2060_C2060_Double_Pitch_Chain
                    m_K(0) = 0.897 * Inch
                    m_K(1) = 1.028 * Inch

                Case ChainNumber.ANSI_2062_C2062_Double_Pitch_Chain
                    m_K(0) = 0.897 * Inch
                    m_K(1) = 1.028 * Inch

                Case ChainNumber.ANSI_2080_C2080_Double_Pitch_Chain
                    m_K(0) = 1.153 * Inch
                    m_K(1) = 1.283 * Inch

                Case ChainNumber.ANSI_2082_C2082_Double_Pitch_Chain
                    m_K(0) = 1.153 * Inch
                    m_K(1) = 1.283 * Inch

                Case ChainNumber.ANSI_2100_C2100_Double_Pitch_Chain
                    m_K(0) = 1.408 * Inch
                    m_K(1) = 1.539 * Inch

                Case ChainNumber.ANSI_2102_C2102_Double_Pitch_Chain
                    m_K(0) = 1.408 * Inch
                    m_K(1) = 1.539 * Inch

                Case ChainNumber.ANSI_2120_C2120_Double_Pitch_Chain
                    m_K(0) = 1.789 * Inch
                    m_K(1) = 1.924 * Inch

                Case ChainNumber.ANSI_2122_C2122_Double_Pitch_Chain
                    m_K(0) = 1.789 * Inch
                    m_K(1) = 1.924 * Inch

                ' Select Case takes the first match, so any chain with an enum value from 0 to 44
                ' not listed above stops here with m_K unchanged. The DIN and ASME cases below
                ' apply only to values outside that range.
                Case CType(0, ChainNumber) To CType(44, ChainNumber)

                    'M-DIN Chains

                Case ChainNumber.DIN_03_8187_1
                    ' Index 1 copies index 0, so the order of these two lines matters: swapping
                    ' them would copy the value left by the previous call.
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                ' DIN_03 and DIN_04 likewise give zero for both indices, so a zero K does not show
                ' that a chain went unmatched.
                Case ChainNumber.DIN_04_8187_1
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.DIN_05B_1_8187_1
                    ' The DIN figures are exact multiples of 1/25.4, e.g. 0.2220472440944882 ×
                    ' 25.4 = 5.64, and index 1 always repeats index 0.
                    m_K(0) = 0.2220472440944882 * Inch
                    m_K(1) = m_K(0)

                ' Multiplied by 25.4 this gives 10.24, following the same 1/25.4 pattern as
                ' DIN_05B.
                Case ChainNumber.DIN_06B_1_8187_1
                    m_K(0) = 0.40314960629921265 * Inch
                    m_K(1) = m_K(0)

                ' DIN_081 through DIN_085 all have zero K values. DIN_082 is also the chain whose
                ' g uses 0.075 instead of 0.1.
                Case ChainNumber.DIN_081_8187_1
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.DIN_082_8187_1
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.DIN_083_8187_1
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.DIN_084_8187_1
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.DIN_085_8187_1
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                ' Multiplied by 25.4 this is 13.92. From here the DIN values grow with each size,
                ' e.g. DIN_16B gives 31.88 and DIN_72B gives 136.27 on the same scale.
                Case ChainNumber.DIN_08B_1_8187_1
                    m_K(0) = 0.5480314960629922 * Inch
                    m_K(1) = m_K(0)

                Case ChainNumber.DIN_10B_1_8187_1
                    m_K(0) = 0.6531496062992126 * Inch
                    m_K(1) = m_K(0)

                Case ChainNumber.DIN_12B_1_8187_1
                    m_K(0) = 0.7661417322834646 * Inch
                    m_K(1) = m_K(0)

                Case ChainNumber.DIN_16B_1_8187_1
                    m_K(0) = 1.2551181102362206 * Inch
                    m_K(1) = m_K(0)

                Case ChainNumber.DIN_20B_1_8187_1
                    m_K(0) = 1.4350393700787403 * Inch
                    m_K(1) = m_K(0)

                Case ChainNumber.DIN_24B_1_8187_1
                    m_K(0) = 1.9039370078740159 * Inch
                    m_K(1) = m_K(0)

                Case ChainNumber.DIN_28B_1_8187_1
                    m_K(0) = 2.2267716535433073 * Inch
                    m_K(1) = m_K(0)

                Case ChainNumber.DIN_32B_1_8187_1
                    m_K(0) = 2.3051181102362204 * Inch
                    m_K(1) = m_K(0)

                ' From DIN_40B on, the steps between sizes are larger: 72.29, 91.21, 106.6, 119.89
                ' and 136.27 after multiplying by 25.4.
                Case ChainNumber.DIN_40B_1_8187_1
                    m_K(0) = 2.846062992125985 * Inch
                    m_K(1) = m_K(0)

                Case ChainNumber.DIN_48B_1_8187_1
                    m_K(0) = 3.590944881889764 * Inch
                    m_K(1) = m_K(0)

                Case ChainNumber.DIN_56B_1_8187_1
                    m_K(0) = 4.196850393700787 * Inch
                    m_K(1) = m_K(0)

                Case ChainNumber.DIN_64B_1_8187_1
                    m_K(0) = 4.72007874015748 * Inch
                    m_K(1) = m_K(0)

                Case ChainNumber.DIN_72B_1_8187_1
                    m_K(0) = 5.364960629921261 * Inch
                    m_K(1) = m_K(0)

                ' All 17 ASME cases set both values to zero. For these chains K carries no size
                ' information, and the geometry in this file comes from g, h1 and, for B29.15M,
                ' Umax.
                Case ChainNumber.ASME_B29_10M_1997_No_2010
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.ASME_B29_10M_1997_No_2512
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.ASME_B29_10M_1997_No_2814
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.ASME_B29_10M_1997_No_3315
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.ASME_B29_10M_1997_No_3618
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.ASME_B29_10M_1997_No_4020
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.ASME_B29_10M_1997_No_4824
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.ASME_B29_10M_1997_No_5628
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.ASME_B29_15M_1997_No_2915_10
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.ASME_B29_15M_1997_No_2915_20
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.ASME_B29_15M_1997_No_2915_30
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.ASME_B29_15M_1997_No_2915_40
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.ASME_B29_15M_1997_No_2915_50
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.ASME_B29_15M_1997_No_2915_60
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.ASME_B29_15M_1997_No_2915_70
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case ChainNumber.ASME_B29_15M_1997_No_2915_80
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                ' Last named case. Any chain beyond these and outside 0 to 44 reaches the message
                ' box below.
                Case ChainNumber.ASME_B29_15M_1997_No_2915_90
                    m_K(0) = 0
                    m_K(1) = m_K(0)

                Case Else
                    ' The message box is modal and blocks the calling thread until dismissed. The
                    ' getter then still returns the value left by the previous call.
                    MsgBox("Chain type not found.", MsgBoxStyle.Critical)
            End Select
            ' Any index other than 0 or 1 reads an element this getter never sets.
            Return m_K(Index)
        End Get
    End Property
#End Region
End Class
