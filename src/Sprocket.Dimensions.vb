' Derives a sprocket's chain-dependent dimensions and draws a revolved view of a DIN-style
' sprocket. Most members are read-only properties recomputed on every read from the chain number,
' pitch, roller diameter and tooth count held elsewhere on the object; only four settable values
' are stored here. The properties feed one another: dblDr uses dblDpf, dblDb uses dblDr, and dblWf
' takes the smaller of its own estimate and dblWfmax, which uses dblCp and dblRp.
' RevolveSprocketDIN walks the strands along Z, drawing each strand's body and the hub between
' strands, then calls DrawToothCutDIN at each strand's mid-plane to draw the tooth profile
' repeated around the sprocket. Several branches compare ChainNumber numerically, so they depend
' on the order of that enumeration's members.
Option Strict Off
Option Explicit On
Partial Public Class Sprocket
    Inherits HubBore

#Region "Declarations"
    ''' <summary>
    ''' Backs intSeries. RevolveSprocketDIN passes this value to the object's default indexer and
    ''' uses the result as the spacing between strands.
    ''' </summary>
    Private m_intSeries As Int32
    ''' <summary>
    ''' Backs intNumberOfStrands. RevolveSprocketDIN reads it to decide which strand gets the
    ''' closing ring face and where the hub between strands is drawn.
    ''' </summary>
    Private m_intNumberOfStrands As Integer
    Private m_dblSprocketThickness As Double
    Private m_dblCutDepth As Double
#End Region

#Region "Chain Specific Properties"

    'Get the -E- minimum distance between two chains for double chain
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property E() As Double
        Get
            ' ANSI 41 uses a fixed 0.312 in roller diameter in place of dblRollerDiameter, giving
            ' 1.3025 × 0.312 + 0.0015 = 0.40788 in. The 1.3025 factor and the 0.0015 in allowance
            ' reappear in F, so F equals the roller-based sum minus E.
            If Me.Chain_Number = ChainNumber.ANSI_41__ISO_085_Chain Then
                'inches
                Return (1.3025 * (0.312 * Inch)) + (0.0015 * Inch)
            Else
                Return (1.3025 * Me.dblRollerDiameter) + (0.0015 * Inch)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Looks up a fixed clearance for each listed chain. "Case Is = X" matches the same way as
    ''' "Case X". Each double-pitch chain gets the same value as its single-pitch counterpart (2040
    ''' and 2042 match 40, 2050 and 2052 match 50, and so on). DIN, ASME and any unlisted chain fall
    ''' to Case Else and return 0 rather than raising an error.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property sOverSizedHubClearance() As Double
        Get
            Select Case Chain_Number
                Case Is = ChainNumber.ANSI_25__ISO_04C_Chain
                    sOverSizedHubClearance = 0.188 * Inch
                Case ChainNumber.ANSI_35__ISO_06C_Chain
                    sOverSizedHubClearance = 0.23575000000000002 * Inch
                Case ChainNumber.ANSI_41__ISO_085_Chain
                    sOverSizedHubClearance = 0.2595 * Inch
                Case ChainNumber.ANSI_40__ISO_08A_Chain
                    sOverSizedHubClearance = 0.28625 * Inch
                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_084
                    sOverSizedHubClearance = 0.28625 * Inch
                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_110
                    sOverSizedHubClearance = 0.28625 * Inch
                Case ChainNumber.ANSI_50__ISO_10A_Chain
                    sOverSizedHubClearance = 0.335 * Inch
                Case ChainNumber.ANSI_60__ISO_12A_Chain
                    sOverSizedHubClearance = 0.39849999999999997 * Inch
                Case ChainNumber.ANSI_80__ISO_16A_Chain
                    sOverSizedHubClearance = 0.491 * Inch
                Case ChainNumber.ANSI_100__ISO_20A
                    sOverSizedHubClearance = 0.6105 * Inch
                Case ChainNumber.ANSI_120__ISO_24AChain
                    sOverSizedHubClearance = 0.7124999999999999 * Inch
                Case ChainNumber.ANSI_140__ISO_28A_Chain
                    sOverSizedHubClearance = 0.7775000000000001 * Inch
                Case ChainNumber.ANSI_160__ISO_32A_Chain
                    sOverSizedHubClearance = 0.8885000000000001 * Inch
                Case ChainNumber.ANSI_180_Chain
                    sOverSizedHubClearance = 1.0895 * Inch
                Case ChainNumber.ANSI_200__ISO_40A_Chain
                    sOverSizedHubClearance = 1.0895 * Inch
                Case ChainNumber.ANSI_240__ISO_48A_Chain
                    sOverSizedHubClearance = 1.02 * Inch
                Case ChainNumber.ANSI_2040_C2040_Double_Pitch_Chain
                    sOverSizedHubClearance = 0.28625 * Inch
                Case ChainNumber.ANSI_2042_C2042_Double_Pitch_Chain
                    sOverSizedHubClearance = 0.28625 * Inch
                Case ChainNumber.ANSI_2050_C2050_Double_Pitch_Chain
                    sOverSizedHubClearance = 0.335 * Inch
                Case ChainNumber.ANSI_2052_C2052_Double_Pitch_Chain
                    sOverSizedHubClearance = 0.335 * Inch
                Case ChainNumber.ANSI_2060_C2060_Double_Pitch_Chain
                    sOverSizedHubClearance = 0.39849999999999997 * Inch
                Case ChainNumber.ANSI_2062_C2062_Double_Pitch_Chain
                    sOverSizedHubClearance = 0.39849999999999997 * Inch
                Case ChainNumber.ANSI_2080_C2080_Double_Pitch_Chain
                    sOverSizedHubClearance = 0.491 * Inch
                Case ChainNumber.ANSI_2082_C2082_Double_Pitch_Chain
                    sOverSizedHubClearance = 0.491 * Inch
                Case ChainNumber.ANSI_2100_C2100_Double_Pitch_Chain
                    sOverSizedHubClearance = 0.6105 * Inch
                Case ChainNumber.ANSI_2102_C2102_Double_Pitch_Chain
                    sOverSizedHubClearance = 0.6105 * Inch
                Case ChainNumber.ANSI_2120_C2120_Double_Pitch_Chain
                    sOverSizedHubClearance = 0.7124999999999999 * Inch
                Case ChainNumber.ANSI_2122_C2122_Double_Pitch_Chain
                    sOverSizedHubClearance = 0.7124999999999999 * Inch
                Case Else
                    sOverSizedHubClearance = 0
            End Select
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property intSeries() As Int32
        Get
            Return m_intSeries
        End Get
        Set(ByVal value As Int32)
            m_intSeries = value
        End Set
    End Property

    ''' <summary>
    ''' Half of dblSprocketWidthTotal. RevolveSprocketDIN uses the same half width (Z1) to place the
    ''' first strand's near face at -Z1.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblMidPlane() As Double
        Get
            Return Me.dblSprocketWidthTotal / 2
        End Get
    End Property

    ''' <summary>
    ''' A fixed width per ANSI chain, scaled by Inch. Double-pitch chains reuse the single-pitch
    ''' value of matching roller size. Every other chain, including all DIN and ASME members,
    ''' returns 0.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property sSidePlateWidth() As Double
        Get
            Select Case Chain_Number
                Case Is = ChainNumber.ANSI_25__ISO_04C_Chain
                    sSidePlateWidth = 0.234 * Inch
                Case ChainNumber.ANSI_35__ISO_06C_Chain
                    sSidePlateWidth = 0.35 * Inch
                Case ChainNumber.ANSI_41__ISO_085_Chain
                    sSidePlateWidth = 0.383 * Inch
                Case Is = ChainNumber.ANSI_40__ISO_08A_Chain
                    sSidePlateWidth = 0.466 * Inch
                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_084
                    sSidePlateWidth = 0.466 * Inch
                Case ChainNumber.ANSI_40__ISO_08A_Chain_0_110
                    sSidePlateWidth = 0.466 * Inch
                Case ChainNumber.ANSI_50__ISO_10A_Chain
                    sSidePlateWidth = 0.584 * Inch
                Case Is = ChainNumber.ANSI_60__ISO_12A_Chain
                    sSidePlateWidth = 0.7 * Inch
                Case ChainNumber.ANSI_80__ISO_16A_Chain
                    sSidePlateWidth = 0.934 * Inch
                Case ChainNumber.ANSI_100__ISO_20A
                    sSidePlateWidth = 1.166 * Inch
                Case ChainNumber.ANSI_120__ISO_24AChain
                    sSidePlateWidth = 1.4 * Inch
                Case ChainNumber.ANSI_140__ISO_28A_Chain
                    sSidePlateWidth = 1.634 * Inch
                Case ChainNumber.ANSI_160__ISO_32A_Chain
                    sSidePlateWidth = 1.866 * Inch
                Case ChainNumber.ANSI_180_Chain
                    sSidePlateWidth = 2 * Inch
                Case ChainNumber.ANSI_200__ISO_40A_Chain
                    sSidePlateWidth = 2.25 * Inch
                Case ChainNumber.ANSI_240__ISO_48A_Chain
                    sSidePlateWidth = 2.8 * Inch
                Case ChainNumber.ANSI_2040_C2040_Double_Pitch_Chain
                    sSidePlateWidth = 0.466 * Inch
                Case ChainNumber.ANSI_2042_C2042_Double_Pitch_Chain
                    sSidePlateWidth = 0.466 * Inch
                Case ChainNumber.ANSI_2050_C2050_Double_Pitch_Chain
                    sSidePlateWidth = 0.584 * Inch
                Case ChainNumber.ANSI_2052_C2052_Double_Pitch_Chain
                    sSidePlateWidth = 0.584 * Inch
                Case ChainNumber.ANSI_2060_C2060_Double_Pitch_Chain
                    sSidePlateWidth = 0.7 * Inch
                Case ChainNumber.ANSI_2062_C2062_Double_Pitch_Chain
                    sSidePlateWidth = 0.7 * Inch
                Case ChainNumber.ANSI_2080_C2080_Double_Pitch_Chain
                    sSidePlateWidth = 0.934 * Inch
                Case ChainNumber.ANSI_2082_C2082_Double_Pitch_Chain
                    sSidePlateWidth = 0.934 * Inch
                Case ChainNumber.ANSI_2100_C2100_Double_Pitch_Chain
                    sSidePlateWidth = 1.166 * Inch
                Case ChainNumber.ANSI_2102_C2102_Double_Pitch_Chain
                    sSidePlateWidth = 1.166 * Inch
                Case ChainNumber.ANSI_2120_C2120_Double_Pitch_Chain
                    sSidePlateWidth = 1.4 * Inch
                Case ChainNumber.ANSI_2122_C2122_Double_Pitch_Chain
                    sSidePlateWidth = 1.4 * Inch
                Case Else
                    sSidePlateWidth = 0
            End Select
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property dblSprocketThickness() As Double
        Get
            Return m_dblSprocketThickness
        End Get
        Set(ByVal value As Double)
            m_dblSprocketThickness = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property dblCutDepth() As Double
        Get
            Return m_dblCutDepth
        End Get
        Set(ByVal value As Double)
            m_dblCutDepth = value
        End Set
    End Property


    ''' <summary>
    ''' Relies on enum order: every ChainNumber whose value is at or below DIN_72B_1_8187_1 gets 10%
    ''' of the pitch, and the rest get 12.5%. For a 0.5 in pitch that is 0.05 in versus 0.0625 in.
    ''' Reordering the enumeration changes which chains fall on each side.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblCp() As Double
        Get

            If Me.Chain_Number <= ChainNumber.DIN_72B_1_8187_1 Then

                dblCp = Me.dblChainPitch * 0.1

            Else

                dblCp = Me.dblChainPitch * 0.125

            End If

        End Get

    End Property

    ''' <summary>
    ''' Pitch times dblDpf, less one roller diameter. With 20 teeth, π/20 = 9° and 1/sin 9° ≈
    ''' 6.3925, so a 0.5 in pitch with a 0.3125 in roller gives 3.196 − 0.3125 ≈ 2.884 in.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblDr() As Double
        Get

            dblDr = (Me.dblChainPitch * dblDpf) - Me.dblRollerDiameter

        End Get

    End Property

    ''' <summary>
    ''' Sits 0.06 in below dblDr. The example above gives 2.884 − 0.06 = 2.824 in.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblDb() As Double
        Get
            Return (Me.dblDr - 0.06 * Inch)
        End Get

    End Property

    ''' <summary>
    ''' Divides π by the tooth count, so it needs a positive intNumberofTeeth. Every property built
    ''' on it (dblDr, dblDb) inherits that requirement.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblDpf() As Double
        Get

            dblDpf = Formulas.Cosecant(Math.PI / Me.intNumberofTeeth)

        End Get

    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblRp() As Double

        Get

            dblRp = Me.dblRollerDiameter * 0.5

        End Get

    End Property

    ''' <summary>
    ''' Either branch yields 0.01 × pitch × teeth, held as a Single. The property returns whichever
    ''' is smaller, that value or dblWfmax.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblWf() As Double

        Get
            Dim sng1 As Single

            If Me.Chain_Number <= ChainNumber.DIN_72B_1_8187_1 Then
                sng1 = 0.01 * Me.dblChainPitch * Me.intNumberofTeeth
            Else
                sng1 = 0.01 * Me.dblChainPitch * Me.intNumberofTeeth
            End If

            ' Example: 0.5 in pitch with 20 teeth gives 0.1 in, unless dblWfmax is lower. For
            ' chains outside the 67–83 range dblWfmax is 0, so with positive pitch and teeth this
            ' property also returns 0.
            If Me.dblWfmax < sng1 Then
                Return Me.dblWfmax
            Else
                Return sng1
            End If

        End Get

    End Property

    ''' <summary>
    ''' Builds the tooth flank geometry in the sprocket plane, with Y along a tooth's radial
    ''' centreline, and returns a width derived from it. Chains outside the range return 0. Angles
    ''' are held as Single, so the result carries Single precision even though the property type is
    ''' Double.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblWfmax() As Double

        Get
            Dim ptOE As PointF
            Dim sngDiameterAngle, sngToothToPitchCircleAngle, sngAngle As Single
            Dim ptGR As PointF
            Dim ptG As PointF
            Dim ptP As PointF

            ' The raw values 67 through 83 are compared directly, so the result depends on which
            ' enum members carry those numbers. "And" evaluates both comparisons.
            If Me.Chain_Number >= 67 And Me.Chain_Number <= 83 Then

                ' OE is the point on the pitch circle whose X is half of dblCp. If dblCp/2
                ' exceeded the pitch radius, the square root would yield NaN. sngDiameterAngle is
                ' OE's angle from the Y axis. The tooth angle adds half a tooth pitch (π/N) and
                ' the pressure angle dblPA, converted from degrees.
                ptOE.X = Me.dblCp * 0.5
                ptOE.Y = Math.Sqrt(((Me.dblPitchDiameter * 0.5) ^ 2) - ptOE.X ^ 2)
                sngDiameterAngle = Math.Atan((ptOE.X / ptOE.Y))
                sngToothToPitchCircleAngle = sngDiameterAngle + (Math.PI / Me.intNumberofTeeth) + (Me.dblPA * (Math.PI / 180))

                ptGR.X = Math.Sin(sngDiameterAngle) * ((Me.dblPitchDiameter * 0.5) - Me.dblRp)
                ptGR.Y = Math.Cos(sngDiameterAngle) * ((Me.dblPitchDiameter * 0.5) - Me.dblRp)

                ' G is OE moved one roller radius (dblRp) along the direction set by
                ' sngToothToPitchCircleAngle, with X increasing and Y decreasing.
                ptG.X = ptOE.X + (Math.Cos(sngToothToPitchCircleAngle) * Me.dblRp)
                ptG.Y = ptOE.Y - (Math.Sin(sngToothToPitchCircleAngle) * Me.dblRp)

                ' P is the pitch-circle point one full tooth angle (2π/N) past OE.
                sngAngle = sngDiameterAngle + ((2 * Math.PI) / Me.intNumberofTeeth)

                ptP.X = Math.Sin(sngAngle) * (Me.dblPitchDiameter * 0.5)
                ptP.Y = Math.Cos(sngAngle) * (Me.dblPitchDiameter * 0.5)

                Dim pntInt1 As PointF

                ' Only X of this PointF is used. It holds the slope angle, in radians, of the line
                ' from G to P.
                pntInt1.X = Math.Atan((ptG.Y - ptP.Y) / (ptP.X - ptG.X))

                ' Multiplies the distance GP by the sine of the angle between the tooth direction
                ' and GP's slope, which gives GP's component perpendicular to that direction. The
                ' result is cast to Single.
                Return CSng(Math.Sin(sngToothToPitchCircleAngle - pntInt1.X) * Math.Sqrt((ptG.Y - ptP.Y) ^ 2 + (ptG.X - ptP.X) ^ 2))

            Else

                Return 0

            End If

        End Get

    End Property

    ''' <summary>
    ''' Roller diameter enlarged by 0.5% plus 0.003 in, then halved. A 0.3125 in roller gives
    ''' (0.31406 + 0.003) / 2 ≈ 0.1585 in. ANSI 41 uses 0.312 in and gives ≈ 0.1583 in.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblSeatRadius() As Double

        Get

            If Me.Chain_Number = ChainNumber.ANSI_41__ISO_085_Chain Then
                dblSeatRadius = (0.312 * Inch * 1.005 + 0.003 * Inch) / 2
            Else
                dblSeatRadius = (Me.dblRollerDiameter * 1.005 + 0.003 * Inch) / 2
            End If

        End Get

    End Property

    ''' <summary>
    ''' An angle in degrees that shrinks toward 35 as the tooth count grows. For 20 teeth it is 35 +
    ''' 3 = 38. M and T repeat this expression inline rather than reading a, so changing a alone
    ''' does not change them.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property a() As Double
        Get
            Return 35 + (60 / Me.intNumberofTeeth)
        End Get

    End Property

    ''' <summary>
    ''' An angle in degrees that rises toward 18 as teeth increase. For 20 teeth it is 18 − 2.8 =
    ''' 15.2. F repeats the expression inline.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property b() As Double
        Get
            Return 18 - (56 / Me.intNumberofTeeth)
        End Get

    End Property

    ''' <summary>
    ''' 0.8 roller diameters times the cosine of angle a. For a 0.3125 in roller and 20 teeth: 0.25
    ''' × cos 38° ≈ 0.1970 in. ANSI 41 substitutes 0.312 in for the roller.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property M() As Double
        Get

            If Me.Chain_Number = ChainNumber.ANSI_41__ISO_085_Chain Then
                M = (0.8 * (0.312 * Inch)) * Math.Cos((35 + (60 / Me.intNumberofTeeth)) * (Math.PI / 180))
            Else
                M = (0.8 * Me.dblRollerDiameter) * Math.Cos((35 + (60 / Me.intNumberofTeeth)) * (Math.PI / 180))
            End If

        End Get

    End Property

    ''' <summary>
    ''' DIN and ASME chains take a fixed value from the table. Every other chain computes it from
    ''' the roller diameter and angle a, using the same 0.8 factor as M but with the sine.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property T() As Double

        Get

            Select Case Me.Chain_Number

                Case Is = ChainNumber.DIN_03_8187_1
                    T = 0.0984251968503937 * Inch
                Case Is = ChainNumber.DIN_04_8187_1
                    T = 0.11023622047244094 * Inch
                Case Is = ChainNumber.DIN_05B_1_8187_1
                    T = 0.11811023622047245 * Inch
                Case Is = ChainNumber.DIN_06B_1_8187_1
                    T = 0.2251968503937008 * Inch
                Case Is = ChainNumber.DIN_081_8187_1
                    T = 0.12992125984251968 * Inch
                Case Is = ChainNumber.DIN_082_8187_1
                    T = 0.09370078740157481 * Inch
                Case Is = ChainNumber.DIN_083_8187_1
                    T = 0.1921259842519685 * Inch
                Case Is = ChainNumber.DIN_084_8187_1
                    T = 0.1921259842519685 * Inch
                Case Is = ChainNumber.DIN_085_8187_1
                    T = 0.25118110236220476 * Inch
                Case Is = ChainNumber.DIN_08B_1_8187_1
                    T = 0.3051181102362205 * Inch
                Case Is = ChainNumber.DIN_10B_1_8187_1
                    T = 0.37992125984251973 * Inch
                Case Is = ChainNumber.DIN_12B_1_8187_1
                    T = 0.45984251968503936 * Inch
                Case Is = ChainNumber.DIN_16B_1_8187_1
                    T = 0.6700787401574804 * Inch
                Case Is = ChainNumber.DIN_20B_1_8187_1
                    T = 0.7700787401574803 * Inch
                Case Is = ChainNumber.DIN_24B_1_8187_1
                    T = 1.0 * Inch
                Case Is = ChainNumber.DIN_28B_1_8187_1
                    T = 1.2200787401574804 * Inch
                Case Is = ChainNumber.DIN_32B_1_8187_1
                    T = 1.2200787401574804 * Inch
                Case Is = ChainNumber.DIN_40B_1_8187_1
                    T = 1.5000000000000002 * Inch
                Case Is = ChainNumber.DIN_48B_1_8187_1
                    T = 1.8 * Inch
                Case Is = ChainNumber.DIN_56B_1_8187_1
                    T = 2.1 * Inch
                Case Is = ChainNumber.DIN_64B_1_8187_1
                    T = 2.4000000000000004 * Inch
                Case Is = ChainNumber.DIN_72B_1_8187_1
                    T = 2.7 * Inch
                Case Is = ChainNumber.ASME_B29_10M_1997_No_2010
                    T = 1.44 * Inch
                Case Is = ChainNumber.ASME_B29_10M_1997_No_2512
                    T = 1.5 * Inch
                Case Is = ChainNumber.ASME_B29_10M_1997_No_2814
                    T = 1.44 * Inch
                Case Is = ChainNumber.ASME_B29_10M_1997_No_3315
                    T = 1.86 * Inch
                Case Is = ChainNumber.ASME_B29_10M_1997_No_3618
                    T = 1.98 * Inch
                Case Is = ChainNumber.ASME_B29_10M_1997_No_4020
                    T = 2.64 * Inch
                Case Is = ChainNumber.ASME_B29_10M_1997_No_4824
                    T = 2.88 * Inch
                Case Is = ChainNumber.ASME_B29_10M_1997_No_5628
                    T = 3.12 * Inch
                Case Is = ChainNumber.ASME_B29_15M_1997_No_2915_10
                    T = 1.0 * Inch
                Case Is = ChainNumber.ASME_B29_15M_1997_No_2915_20
                    T = 1.0 * Inch
                Case Is = ChainNumber.ASME_B29_15M_1997_No_2915_30
                    T = (1.13 * Inch)
                Case Is = ChainNumber.ASME_B29_15M_1997_No_2915_40
                    T = (0.88 * Inch)
                Case Is = ChainNumber.ASME_B29_15M_1997_No_2915_50
                    T = (1.31 * Inch)
                Case Is = ChainNumber.ASME_B29_15M_1997_No_2915_60
                    T = (1.13 * Inch)
                Case Is = ChainNumber.ASME_B29_15M_1997_No_2915_70
                    T = (1.25 * Inch)
                Case Is = ChainNumber.ASME_B29_15M_1997_No_2915_80
                    T = (1.31 * Inch)
                Case Is = ChainNumber.ASME_B29_15M_1997_No_2915_90
                    T = (1.38 * Inch)

                Case Else
                    ' For a 0.3125 in roller and 20 teeth: 0.25 × sin 38° ≈ 0.1539 in.
                    If Me.Chain_Number = ChainNumber.ANSI_41__ISO_085_Chain Then
                        'inches
                        T = (0.8 * (0.312 * Inch)) * Math.Sin((35 + (60 / Me.intNumberofTeeth)) * (Math.PI / 180))
                    Else
                        T = (0.8 * Me.dblRollerDiameter) * Math.Sin((35 + (60 / Me.intNumberofTeeth)) * (Math.PI / 180))
                    End If

            End Select

        End Get

    End Property

    ''' <summary>
    ''' 1.4 roller diameters times cos(π/N). For a 0.3125 in roller and 20 teeth: 0.4375 × cos 9° ≈
    ''' 0.4321 in. V uses the sine of the same angle.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property W() As Double
        Get

            If Me.Chain_Number = ChainNumber.ANSI_41__ISO_085_Chain Then
                W = (1.4 * (0.312 * Inch)) * Math.Cos(Math.PI / Me.intNumberofTeeth)
            Else
                W = (1.4 * Me.dblRollerDiameter) * Math.Cos(Math.PI / Me.intNumberofTeeth)
            End If

        End Get

    End Property

    ''' <summary>
    ''' Roller diameter times (0.8·cos b + 1.4·cos(17 − 64/N) − 1.3025), less 0.0015 in, which is
    ''' the same as the roller terms minus E. For a 0.3125 in roller and 20 teeth: 0.3125 × (0.7720
    ''' + 1.3596 − 1.3025) − 0.0015 ≈ 0.2576 in.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property F() As Double
        Get

            If Me.Chain_Number = ChainNumber.ANSI_41__ISO_085_Chain Then
                F = (0.312 * Inch) * ((0.8 * Math.Cos((18 - (56 / Me.intNumberofTeeth)) * (Math.PI / 180))) + (1.4 * Math.Cos((17 - (64 / Me.intNumberofTeeth)) * (Math.PI / 180))) - 1.3025) - (0.0015 * Inch)
            Else
                F = (Me.dblRollerDiameter * ((0.8 * Math.Cos((18 - (56 / Me.intNumberofTeeth)) * (Math.PI / 180))) + (1.4 * Math.Cos((17 - (64 / Me.intNumberofTeeth)) * (Math.PI / 180))) - 1.3025)) - (0.0015 * Inch)
            End If

        End Get

    End Property

    ''' <summary>
    ''' 1.4 roller diameters times sin(π/N). For a 0.3125 in roller and 20 teeth: 0.4375 × sin 9° ≈
    ''' 0.0684 in.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property V() As Double
        Get

            If Me.Chain_Number = ChainNumber.ANSI_41__ISO_085_Chain Then
                V = (1.4 * (0.312 * Inch)) * Math.Sin(Math.PI / Me.intNumberofTeeth)
            Else
                V = (1.4 * Me.dblRollerDiameter) * Math.Sin(Math.PI / Me.intNumberofTeeth)
            End If

        End Get

    End Property


    <System.ComponentModel.Browsable(False)>
    Public Property intNumberOfStrands() As Integer
        Get
            Return m_intNumberOfStrands
        End Get
        Set(ByVal value As Integer)
            m_intNumberOfStrands = value
        End Set
    End Property


    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property intTeethToPattern As Int16
        Get

            ' First_10 caps the count at 10, or at the tooth count if that is smaller. Maximum gives
            ' every tooth. Any other setting gives 0.
            If Me.Teeth_To_Pattern = TeethToPattern.First_10 Then
                If Me.intNumberofTeeth > 10 Then
                    intTeethToPattern = 10
                Else
                    intTeethToPattern = Me.intNumberofTeeth
                End If
            ElseIf Me.Teeth_To_Pattern = TeethToPattern.Maximum Then
                intTeethToPattern = Me.intNumberofTeeth
            Else
                intTeethToPattern = 0
            End If

        End Get

    End Property
#End Region

#Region "Methods - Optimized for Speed"

    Private Sub SetAllMateChainNumbers(ByVal objMe As Object)

        Dim objSpNums As Collection = New Collection

        If Not Default1.AddingNewComponent Then
        End If

    End Sub

    Public Overloads Sub FindChildrenBeltChainMateUntilShaftMate(ByVal myObj As Object, ByVal myInstance As Short, ByRef colC As Collection)
    End Sub

    Public Overloads Sub FindParentBeltChainMateUntilOtherMate(ByVal objMe As Object, ByVal myInstance As Short, ByRef colC As Collection)
    End Sub


    ''' <summary>
    ''' Draws the sprocket in the Z direction, strand by strand. Each strand's body runs from -Z1 +
    ''' offset to -Z1 + dblSprocketWidth + offset. Its face diameter is OD − 2·h1, stepping up to
    ''' the full OD between g and dblSprocketWidth − g. The routine ends with a dashed centreline
    ''' along Z. All sizes go to the draw routines with scale Scale / s.Inch.
    ''' </summary>
    Public Shared Sub RevolveSprocketDIN(ByVal s As Sprocket, ByVal myAP As AssyPosition, ByVal myInstance As Integer, ByVal G As Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)

        Dim p2 As Pen
        Dim sngStrandOffset As Double
        Dim Z1 As Single
        ' Both pens are 1/DpiX wide. p2 gets the 8-4-2-4 dash pattern used only for the
        ' centreline. p3 keeps myPen's colour at alpha 120, so the outlines draw semi-transparent.
        ' Both pens are disposed at the end.
        p2 = New Pen(myPen.Color, 1 / G.DpiX)
        Dim pattern As Single() = {8.0F, 4.0F, 2.0F, 4.0F}
        p2.DashPattern = pattern
        sngStrandOffset = 0
        Z1 = s.dblSprocketWidthTotal / 2
        Dim OD As Double = s.OD / 2
        Dim h1 As Double = s.h1
        Dim p3 As Pen = New Pen(myPen.Color, 1 / G.DpiX)
        p3.Color = Color.FromArgb(120, myPen.Color)
        Dim s11 As Double
        ' The assembly Y is negated once here, and every call below passes s2. The centreline call
        ' negates myAP.dblY itself.
        Dim s2 As Double = -myAP.dblY
        ' The loop count comes from Number_of_Strands, but the first/last-strand tests inside read
        ' intNumberOfStrands. The closing ring face appears only when the two agree.
        For i As Integer = 0 To s.Number_of_Strands - 1
            ' Strand i is shifted along Z by i times the spacing the indexer returns for
            ' intSeries. Strand 0 sits at the base position.
            sngStrandOffset = s(s.intSeries) * i
            s11 = s.dblBore(s)
            ' Only the first strand gets a shaded ring face from the bore out to OD − 2·h1 on its
            ' near side. Later strands get just a circle there, because the hub between strands
            ' covers that face.
            If i = 0 Then
                DrawRoutines.DrawRingFace3dRev2(G, p3, s11, s.OD - s.h1 * 2, 0, 0, -Z1 + sngStrandOffset, -Z1 + sngStrandOffset, True, 0, 0, myAP.dblX, s2, myAP.dblZ, sngEW, sngNS, 60, Scale / s.Inch, 0.25, False, Default1.objOptions.Shaded_Display_Near_Side.GetHashCode())
            Else
                DrawRoutines.DrawCircle3d(G, p3, s.OD - s.h1 * 2, myAP.dblX, s2, myAP.dblZ - Z1 + sngStrandOffset, 0, sngEW, sngNS, 60, Scale / s.Inch, 0.25, False, 0)
            End If
            ' These four calls draw the near step at g, the full-OD rim from g to dblSprocketWidth
            ' − g, and the connecting edges that outline the strand's profile.
            DrawRoutines.DrawCircle3d(G, p3, s.OD, myAP.dblX, s2, myAP.dblZ - Z1 + s.g + sngStrandOffset, 0, sngEW, sngNS, 60, Scale / s.Inch, 0.25, False, 0)
            DrawRoutines.DrawCylinderEdgesRev2(G, p3, "Z", s.OD - s.h1 * 2, 0, 0, -Z1 + sngStrandOffset, s.OD, 0, 0, -Z1 + s.g + sngStrandOffset, myAP.dblX, s2, myAP.dblZ, 0, 0, sngEW, sngNS, Scale / s.Inch)
            DrawRoutines.DrawCircle3d(G, p3, s.OD, myAP.dblX, s2, myAP.dblZ - Z1 + s.dblSprocketWidth - s.g + sngStrandOffset, 0, sngEW, sngNS, 60, Scale / s.Inch, 0.25, False, 0)
            DrawRoutines.DrawCylinderEdgesRev2(G, p3, "Z", s.OD, 0, 0, -Z1 + s.g + sngStrandOffset, s.OD, 0, 0, -Z1 + s.dblSprocketWidth - s.g + sngStrandOffset, myAP.dblX, s2, myAP.dblZ, 0, 0, sngEW, sngNS, Scale / s.Inch)
            s11 = s.dblBore(s)
            ' The last strand closes the body with a shaded far-side ring face. Earlier strands
            ' draw only the outline circle.
            If i = s.intNumberOfStrands - 1 Then
                DrawRoutines.DrawRingFace3dRev2(G, p3, s11, s.OD - s.h1 * 2, 0, 0, -Z1 + s.dblSprocketWidth + sngStrandOffset, -Z1 + s.dblSprocketWidth + sngStrandOffset, False, 0, 0, myAP.dblX, s2, myAP.dblZ, sngEW, sngNS, 60, Scale / s.Inch, 0.25, False, Default1.objOptions.Shaded_Display_Near_Side.GetHashCode())
            Else
                DrawRoutines.DrawCircle3d(G, p3, s.OD - s.h1 * 2, myAP.dblX, s2, myAP.dblZ - Z1 + s.dblSprocketWidth + sngStrandOffset, 0, sngEW, sngNS, 60, Scale / s.Inch, 0.25, False, 0)
            End If
            DrawRoutines.DrawCylinderEdgesRev2(G, p3, "Z", s.OD, 0, 0, -Z1 + s.dblSprocketWidth - s.g + sngStrandOffset, s.OD - s.h1 * 2, 0, 0, -Z1 + s.dblSprocketWidth + sngStrandOffset, myAP.dblX, s2, myAP.dblZ, 0, 0, sngEW, sngNS, Scale / s.Inch)
            ' Between adjacent strands, a hub of diameter MHD fills the gap from this strand's far
            ' face to the next strand's near face. The gap length is spacing − dblSprocketWidth,
            ' and the cylinder is centred in it. For spacing 0.566 and width 0.284, the gap is
            ' 0.282, so the cylinder extends ±0.141 from the gap's centre.
            If i <> s.intNumberOfStrands - 1 Then
                DrawRoutines.DrawCircle3d(G, p3, s.MHD, myAP.dblX, s2, myAP.dblZ - Z1 + s.dblSprocketWidth + sngStrandOffset, 0, sngEW, sngNS, 60, Scale / s.Inch, 0.25, False, 0)
                DrawRoutines.DrawCircle3d(G, p3, s.MHD, myAP.dblX, s2, myAP.dblZ - Z1 + s(s.intSeries) + sngStrandOffset, 0, sngEW, sngNS, 60, Scale / s.Inch, 0.25, False, 0)
                DrawRoutines.DrawCylinderEdges(G, p3, "Z", s.MHD, CSng((s(s.intSeries) - s.dblSprocketWidth) / 2), s.MHD, CSng(-(s(s.intSeries) - s.dblSprocketWidth) / 2), myAP.dblX, s2, myAP.dblZ - Z1 + s.dblSprocketWidth + (s(s.intSeries) - s.dblSprocketWidth) / 2 + sngStrandOffset, 0, sngEW, sngNS, Scale / s.Inch)
            End If
            ' The tooth profile is drawn at the strand's mid-plane, -Z1 + dblSprocketWidth/2 +
            ' offset, using the caller's own pen rather than p3.
            s.DrawToothCutDIN(G, s, myPen, sngEW, sngNS, myAP.dblX, s2, CSng(myAP.dblZ - Z1 + s.dblSprocketWidth / 2 + sngStrandOffset), Rotation, Scale / s.Inch)
        Next
        If s.intNumberOfStrands > 1 Then
            sngStrandOffset = s(s.intSeries) * (s.intNumberOfStrands - 1)
        Else
            sngStrandOffset = 0
        End If
        ' The centreline extends Z1/0.8 each way, 25% past the half width. For Z1 = 1 it runs from
        ' -1.25 to 1.25.
        DrawRoutines.DrawLine3dRev2(G, p2, 0, 0, -Z1 / 0.8, 0, 0, Z1 / 0.8, 0, 0, myAP.dblX, -myAP.dblY, myAP.dblZ, sngEW, sngNS, 0, Scale / s.Inch, 1)
        p2.Dispose()
        p3.Dispose()
    End Sub


    ''' <summary>
    ''' Draws one tooth gap per tooth on the plane at z. Each gap is a seating arc flanked by two
    ''' mirrored flank arcs. Points are held as Pts(k,1) = radial coordinate along the gap's
    ''' centreline and Pts(k,2) = lateral offset, and each arc is rotated into place by the tooth's
    ''' angle. All sizes come from the passed sprocket S.
    ''' </summary>
    Private Sub DrawToothCutDIN(ByVal g As Graphics, ByVal S As Sprocket, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal x As Single, ByVal y As Single, ByVal z As Single, ByVal Rotation As Single, ByVal Scale As Single)

        Dim p1, p2 As Pen
        Dim sngX, sngY, sngT, sngT1, sngDelta, sngC As Single
        Dim Pts(5, 2) As Double
        Dim i As Short
        Dim Rp As Single
        Dim Dp As Single
        Dim AC As Single

        p1 = New Pen(Color.Black, 1 / g.DpiX)
        p2 = New Pen(Color.Black, 2 / g.DpiX)


        ' Rp is 0.505 roller diameters, slightly larger than dblRp. Dp is the flank radius, which
        ' grows with the tooth count. AC is half of (140 − 90/N) degrees, in radians. For a 0.3125
        ' in roller and 20 teeth: Rp ≈ 0.158 in, Dp = 0.12 × 0.3125 × 22 = 0.825 in, AC = 67.75°.
        Rp = 0.505 * S.dblRollerDiameter
        Dp = 0.12 * S.dblRollerDiameter * (S.intNumberofTeeth + 2)
        AC = CSng(140 - 90 / S.intNumberofTeeth) / 2 * (Math.PI / 180)


        ' The flank centre Pts(4) lies on the ray from the seat centre Pts(1) at angle AC, at
        ' distance Rp + Dp. The seat/flank point Pts(3) lies on the same ray at distance Rp.
        ' Because of this, the flank arc of radius Dp passes through Pts(3) and meets the seat arc
        ' there without a corner.
        Pts(4, 2) = (Rp + Dp) * Math.Sin(AC)
        Pts(4, 1) = S.dblSprocketRootDiameter / 2 + Rp - (Rp + Dp) * Math.Cos(AC)
        Dim r As Double = Pts(4, 1)
        Dim finb1 As Double = Math.Tan(Math.PI / S.intNumberofTeeth)
        ' c1 is the flank centre's distance from the sprocket centre. The triangle formed by the
        ' centre, the flank centre, and the flank's crossing of the OD circle has sides Dp, OD/2
        ' and c1. sngDelta, the angle ObliqueTriangleSolveA returns from those sides, is
        ' subtracted from the flank centre's polar angle, measured from the radial axis, to place
        ' that crossing (Pts(5)) on the OD circle.
        Dim c1 As Single = Math.Sqrt(Pts(4, 2) ^ 2 + Pts(4, 1) ^ 2)
        sngDelta = Formulas.ObliqueTriangleSolveA(Dp, S.OD / 2, c1)
        sngT = CSng(Math.Atan(Pts(4, 2) / Pts(4, 1))) - sngDelta
        sngX = Math.Sin(sngT) * S.OD / 2
        sngY = Math.Cos(sngT) * S.OD / 2

        sngT1 = (140 - 90 / S.intNumberofTeeth)

        'Set original points.  Pts coordinates relative to teeth 
        Pts(1, 2) = 0
        Pts(1, 1) = S.dblSprocketRootDiameter / 2 + Rp 'Start of RC
        Pts(2, 2) = 0
        Pts(2, 1) = S.dblSprocketRootDiameter / 2
        Pts(3, 2) = Rp * Math.Sin(AC)
        Pts(3, 1) = S.dblSprocketRootDiameter / 2 + Rp - Rp * Math.Cos(AC)    'Start of ST
        Pts(5, 2) = sngX
        Pts(5, 1) = sngY    'Intersection of arc Df and ST

        ' Each tooth gap is rotated by 2πi/N plus Rotation, so Rotation is taken in radians. The
        ' sum is converted to degrees for the arc routine.
        For i = 0 To S.intNumberofTeeth - 1 Step 1

            sngC = 2 * Math.PI / S.intNumberofTeeth * i + Rotation

            'Draw arcs
            DrawRoutines.DrawArc3dByCSE(g, myPen, "Z", Pts(3, 1), Pts(3, 2), Pts(5, 1), Pts(5, 2), Pts(4, 1), Pts(4, 2), x, y, z, sngEW, sngNS, sngC / (Math.PI / 180), S.intNumberofTeeth, Scale, 1)
            DrawRoutines.DrawArc3dByCSE(g, myPen, "Z", Pts(3, 1), Pts(3, 2), Pts(3, 1), -Pts(3, 2), Pts(1, 1), Pts(1, 2), x, y, z, sngEW, sngNS, sngC / (Math.PI / 180), S.intNumberofTeeth, Scale, 1)
            DrawRoutines.DrawArc3dByCSE(g, myPen, "Z", Pts(3, 1), -Pts(3, 2), Pts(5, 1), -Pts(5, 2), Pts(4, 1), -Pts(4, 2), x, y, z, sngEW, sngNS, sngC / (Math.PI / 180), S.intNumberofTeeth, Scale, -1)

        Next
        p1.Dispose()
        p2.Dispose()

    End Sub

#End Region


End Class
