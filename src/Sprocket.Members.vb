Imports System.ComponentModel
Imports System.Math

''' <summary>
''' The chain data and the user-facing properties of a sprocket. Chain pitch, roller diameter and
''' plate depth come from the chain named by Chain_Number (inch tables scaled by Inch, metric
''' tables divided by 25.4 first); Special_geometry_ASA takes the values typed in.
''' </summary>
Partial Public Class Sprocket
    Inherits HubBore

#Region "Member Variables"
    Private m_intNumberOfTeeth As Short = 20
    Private m_blnPointedTooth As Boolean
    Private m_blnDoublePitchSingleDuty As Boolean
    Private m_TeethToPattern As TeethToPattern = TeethToPattern.Maximum
    ''' <summary>
    ''' Pitch, roller diameter, chamfer width and chamfer depth typed in for Special_geometry_ASA.
    ''' </summary>
    Private m_dblSpecial(3) As Double
    Private m_KeywayPosition As KeywayPos
    Public Annotation As New AnnotationSprocket()
#End Region

    ''' <summary>
    ''' Angular position of the keyway, on a tooth centre or a space centre (the hub panel's combo).
    ''' </summary>
    <Category("z Hub Data"), Description("Sets the angular position of the keyway relative to the Tooth Center or the Space Center.")>
    Public Property Keyway_Position As KeywayPos
        Get
            Return m_KeywayPosition
        End Get
        Set(value As KeywayPos)
            If Not blnLocked Then m_KeywayPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as a single strand ANSI 40 sprocket with 20 teeth.
    ''' </summary>
    Public Sub New(ByVal Name As String)
        strName = Name
        ReDim m_K(1)
        ReDim m_dblStream(1)
        ReDim m_dblSprocketWidth(3)
        m_intChainNumber = ChainNumber.ANSI_40__ISO_08A_Chain
        m_intNumberOfStrands = 1
        m_dblSpecial(0) = 0.5 * Inch
        m_dblSpecial(1) = 0.312 * Inch
        m_dblSprocketWidth(1) = 0.284 * Inch
        m_dblSprocketWidth(2) = 0.275 * Inch
        m_dblSprocketWidth(3) = 0.256 * Inch
    End Sub

#Region "Chain Data"
    ''' <summary>
    ''' Pitch, roller (or bushing) diameter and inner plate depth of each chain, in inches for the
    ''' ANSI and ASME chains and in millimetres for the DIN 8187 chains.
    ''' </summary>
    Private Shared Function ChainData(ByVal c As ChainNumber) As Double()
        Select Case c
            Case ChainNumber.ANSI_25__ISO_04C_Chain : Return {0.25, 0.13, 0.237}
            Case ChainNumber.ANSI_35__ISO_06C_Chain : Return {0.375, 0.2, 0.356}
            Case ChainNumber.ANSI_41__ISO_085_Chain : Return {0.5, 0.306, 0.383}
            Case ChainNumber.ANSI_40__ISO_08A_Chain, ChainNumber.ANSI_40__ISO_08A_Chain_0_110, ChainNumber.ANSI_40__ISO_08A_Chain_0_084 : Return {0.5, 0.312, 0.475}
            Case ChainNumber.ANSI_50__ISO_10A_Chain : Return {0.625, 0.4, 0.594}
            Case ChainNumber.ANSI_60__ISO_12A_Chain : Return {0.75, 0.469, 0.713}
            Case ChainNumber.ANSI_80__ISO_16A_Chain : Return {1.0, 0.625, 0.95}
            Case ChainNumber.ANSI_100__ISO_20A : Return {1.25, 0.75, 1.188}
            Case ChainNumber.ANSI_120__ISO_24AChain : Return {1.5, 0.875, 1.425}
            Case ChainNumber.ANSI_140__ISO_28A_Chain : Return {1.75, 1.0, 1.663}
            Case ChainNumber.ANSI_160__ISO_32A_Chain : Return {2.0, 1.125, 1.9}
            Case ChainNumber.ANSI_180_Chain : Return {2.25, 1.406, 2.138}
            Case ChainNumber.ANSI_200__ISO_40A_Chain : Return {2.5, 1.562, 2.375}
            Case ChainNumber.ANSI_240__ISO_48A_Chain : Return {3.0, 1.875, 2.85}
            Case ChainNumber.ANSI_2040_C2040_Double_Pitch_Chain : Return {1.0, 0.312, 0.475}
            Case ChainNumber.ANSI_2042_C2042_Double_Pitch_Chain : Return {1.0, 0.625, 0.475}
            Case ChainNumber.ANSI_2050_C2050_Double_Pitch_Chain : Return {1.25, 0.4, 0.594}
            Case ChainNumber.ANSI_2052_C2052_Double_Pitch_Chain : Return {1.25, 0.75, 0.594}
            Case ChainNumber.ANSI_2060_C2060_Double_Pitch_Chain : Return {1.5, 0.469, 0.713}
            Case ChainNumber.ANSI_2062_C2062_Double_Pitch_Chain : Return {1.5, 0.875, 0.713}
            Case ChainNumber.ANSI_2080_C2080_Double_Pitch_Chain : Return {2.0, 0.625, 0.95}
            Case ChainNumber.ANSI_2082_C2082_Double_Pitch_Chain : Return {2.0, 1.125, 0.95}
            Case ChainNumber.ANSI_2100_C2100_Double_Pitch_Chain : Return {2.5, 0.75, 1.188}
            Case ChainNumber.ANSI_2102_C2102_Double_Pitch_Chain : Return {2.5, 1.406, 1.188}
            Case ChainNumber.ANSI_2120_C2120_Double_Pitch_Chain : Return {3.0, 0.875, 1.425}
            Case ChainNumber.ANSI_2122_C2122_Double_Pitch_Chain : Return {3.0, 1.562, 1.425}
            ' Silent chains carry no rollers; the link plate depth is about one pitch.
            Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_1875_Pitch : Return {0.1875, 0, 0.1875}
            Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_375_Pitch : Return {0.375, 0, 0.375}
            Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_500_Pitch : Return {0.5, 0, 0.5}
            Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_625_Pitch : Return {0.625, 0, 0.625}
            Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_0_750_Pitch : Return {0.75, 0, 0.75}
            Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_1_000_Pitch : Return {1.0, 0, 1.0}
            Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_1_500_Pitch : Return {1.5, 0, 1.5}
            Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_2_000_Pitch : Return {2.0, 0, 2.0}
            Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_4_76mm_Pitch : Return {0.1875, 0, 0.1875}
            Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_9_52mm_Pitch : Return {0.375, 0, 0.375}
            Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_12_70mm_Pitch : Return {0.5, 0, 0.5}
            Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_15_88mm_Pitch : Return {0.625, 0, 0.625}
            Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_19_05mm_Pitch : Return {0.75, 0, 0.75}
            Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_25_40mm_Pitch : Return {1.0, 0, 1.0}
            Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_38_10mm_Pitch : Return {1.5, 0, 1.5}
            Case ChainNumber.ASME_B29_2M_2007_Silent_Chain_50_80mm_Pitch : Return {2.0, 0, 2.0}
            ' DIN 8187 / ISO 606 B series, in millimetres.
            Case ChainNumber.DIN_03_8187_1 : Return {5.0, 2.5, 4.1}
            Case ChainNumber.DIN_04_8187_1 : Return {6.0, 4.0, 5.0}
            Case ChainNumber.DIN_05B_1_8187_1 : Return {8.0, 5.0, 7.11}
            Case ChainNumber.DIN_06B_1_8187_1 : Return {9.525, 6.35, 8.26}
            Case ChainNumber.DIN_081_8187_1 : Return {12.7, 7.75, 9.91}
            Case ChainNumber.DIN_082_8187_1 : Return {12.7, 7.75, 9.91}
            Case ChainNumber.DIN_083_8187_1 : Return {12.7, 7.75, 10.3}
            Case ChainNumber.DIN_084_8187_1 : Return {12.7, 7.75, 11.15}
            Case ChainNumber.DIN_085_8187_1 : Return {12.7, 7.77, 9.91}
            Case ChainNumber.DIN_08B_1_8187_1 : Return {12.7, 8.51, 11.81}
            Case ChainNumber.DIN_10B_1_8187_1 : Return {15.875, 10.16, 14.73}
            Case ChainNumber.DIN_12B_1_8187_1 : Return {19.05, 12.07, 16.13}
            Case ChainNumber.DIN_16B_1_8187_1 : Return {25.4, 15.88, 21.08}
            Case ChainNumber.DIN_20B_1_8187_1 : Return {31.75, 19.05, 26.42}
            Case ChainNumber.DIN_24B_1_8187_1 : Return {38.1, 25.4, 33.4}
            Case ChainNumber.DIN_28B_1_8187_1 : Return {44.45, 27.94, 37.08}
            Case ChainNumber.DIN_32B_1_8187_1 : Return {50.8, 29.21, 42.29}
            Case ChainNumber.DIN_40B_1_8187_1 : Return {63.5, 39.37, 52.96}
            Case ChainNumber.DIN_48B_1_8187_1 : Return {76.2, 48.26, 63.88}
            Case ChainNumber.DIN_56B_1_8187_1 : Return {88.9, 53.98, 77.85}
            Case ChainNumber.DIN_64B_1_8187_1 : Return {101.6, 63.5, 90.17}
            Case ChainNumber.DIN_72B_1_8187_1 : Return {114.3, 72.39, 103.63}
            ' B29.10M and B29.15M chain numbers name the pitch (first two digits) and the roller
            ' diameter (last two digits) in eighths of an inch; the side bar is taken as 1.2
            ' roller diameters deep.
            Case ChainNumber.ASME_B29_10M_1997_No_2010 : Return {2.5, 1.25, 1.5}
            Case ChainNumber.ASME_B29_10M_1997_No_2512 : Return {3.067, 1.5, 1.8}
            Case ChainNumber.ASME_B29_10M_1997_No_2814 : Return {3.5, 1.75, 2.1}
            Case ChainNumber.ASME_B29_10M_1997_No_3315 : Return {4.073, 1.875, 2.25}
            Case ChainNumber.ASME_B29_10M_1997_No_3618 : Return {4.5, 2.25, 2.7}
            Case ChainNumber.ASME_B29_10M_1997_No_4020 : Return {5.0, 2.5, 3.0}
            Case ChainNumber.ASME_B29_10M_1997_No_4824 : Return {6.0, 3.0, 3.6}
            Case ChainNumber.ASME_B29_10M_1997_No_5628 : Return {7.0, 3.5, 4.2}
            Case Else
                If c >= ChainNumber.ASME_B29_15M_1997_No_2915_10 Then Return {3.625, 1.875, 2.25}
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' One value of the chain data (0 pitch, 1 roller diameter, 2 plate depth) in the sprocket's
    ''' units. Special_geometry_ASA returns the typed values; its plate depth follows the ANSI
    ''' ratio of 0.95 pitch.
    ''' </summary>
    Private Function ChainValue(ByVal i As Integer) As Double
        Dim d() As Double = ChainData(Chain_Number)
        If d Is Nothing Then
            If i = 2 Then Return 0.95 * m_dblSpecial(0)
            Return m_dblSpecial(i)
        End If
        If Chain_Number >= ChainNumber.DIN_03_8187_1 And Chain_Number <= ChainNumber.DIN_72B_1_8187_1 Then
            Return d(i) / 25.4 * Inch
        End If
        Return d(i) * Inch
    End Function

    <Browsable(False)>
    Public ReadOnly Property dblChainPitch() As Double
        Get
            Return ChainValue(0)
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblRollerDiameter() As Double
        Get
            Return ChainValue(1)
        End Get
    End Property

    ''' <summary>
    ''' Inner link plate depth (DIN g), which keeps the hub clear of the chain plates.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblPlateDepthG() As Double
        Get
            Return ChainValue(2)
        End Get
    End Property

    ''' <summary>
    ''' The ANSI double pitch chains (2040 to 2122).
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property bSprocketDoublePitch() As Boolean
        Get
            Return Chain_Number >= ChainNumber.ANSI_2040_C2040_Double_Pitch_Chain And Chain_Number <= ChainNumber.ANSI_2122_C2122_Double_Pitch_Chain
        End Get
    End Property

    ''' <summary>
    ''' Pitch diameter p / sin(180°/N). A double pitch sprocket with double duty teeth has two
    ''' teeth per chain pitch, so it uses half the pitch. Example: ANSI 40, 20 teeth: 0.5 / sin 9°
    ''' = 3.196 in.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblPitchDiameter() As Double
        Get
            Dim p As Double = dblChainPitch
            If bSprocketDoublePitch And Not Double_Pitch_Single_Duty Then p = p / 2
            Return p / Sin(PI / intNumberofTeeth)
        End Get
    End Property

    ''' <summary>
    ''' Silent chain tooth flank angle in degrees (30° to the tooth centre line).
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblPA() As Double
        Get
            Return 30
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblSC_SideAngle_Rad() As Double
        Get
            Return dblPA * (PI / 180)
        End Get
    End Property

    ''' <summary>
    ''' Width of every strand plus the transverse pitch between strands.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblSprocketWidthTotal() As Double
        Get
            Return dblSprocketWidth + Me(intSeries) * (intNumberOfStrands - 1)
        End Get
    End Property

    ''' <summary>
    ''' Hub projection of side 1 or 2; zero or less makes the hub revolve a cut.
    ''' </summary>
    Private ReadOnly Property HubLen(ByVal intSide As Short) As Double
        Get
            Return dblHubLengthSide(intSide)
        End Get
    End Property

    <Browsable(False)>
    Public Property intNumberofTeeth() As Short
        Get
            Return m_intNumberOfTeeth
        End Get
        Set(ByVal value As Short)
            m_intNumberOfTeeth = value
        End Set
    End Property
#End Region

#Region "Properties"
    <Category("a Standard"), Description("Selects the chain.  Special geometry takes the pitch, roller diameter and width typed in.")>
    Public Property Chain_Number() As ChainNumber
        Get
            Return m_intChainNumber
        End Get
        Set(ByVal value As ChainNumber)
            If Not blnLocked Then m_intChainNumber = value
        End Set
    End Property

    <Category("a Standard"), Description("Defines the number of teeth for this component.")>
    Public Property Number_of_Teeth() As Integer
        Get
            Return m_intNumberOfTeeth
        End Get
        Set(ByVal value As Integer)
            If value <= Default1.objOptions.intMaxNumTeeth And value > 0 Then
                If Not blnLocked Then intNumberofTeeth = value
            End If
        End Set
    End Property

    <Category("a Standard"), Description("Defines the number of chain strands.")>
    Public Property Number_of_Strands() As Integer
        Get
            Return CShort(intNumberOfStrands)
        End Get
        Set(ByVal value As Integer)
            If value > 0 And Not blnLocked Then intNumberOfStrands = value
        End Set
    End Property

    <Category("a Standard"), Description("Standard or heavy series; sets the transverse pitch of multiple strands.")>
    Public Property Chain_Series() As Series
        Get
            Return CType(intSeries, Series)
        End Get
        Set(ByVal value As Series)
            If Not blnLocked Then intSeries = value
        End Set
    End Property

    <Category("b Tooth Creation"), Description("Makes the teeth pointed instead of topping them at 0.6 pitch above the chord.")>
    Public Property Pointed_Tooth() As Boolean
        Get
            Return m_blnPointedTooth
        End Get
        Set(ByVal value As Boolean)
            If Not blnLocked Then m_blnPointedTooth = value
        End Set
    End Property

    <Category("b Tooth Creation"), Description("For double pitch chains: one tooth per pitch instead of two.")>
    Public Property Double_Pitch_Single_Duty() As Boolean
        Get
            Return m_blnDoublePitchSingleDuty
        End Get
        Set(ByVal value As Boolean)
            If Not blnLocked Then m_blnDoublePitchSingleDuty = value
        End Set
    End Property

    <Category("b Part Modeling"), Description("Sets the number of teeth to pattern when creating the model in CAD.")>
    Public Property Teeth_To_Pattern() As TeethToPattern
        Get
            Return m_TeethToPattern
        End Get
        Set(ByVal value As TeethToPattern)
            If Not blnLocked Then m_TeethToPattern = value
        End Set
    End Property

    ''' <summary>
    ''' Reads a length typed with or without units into the special-geometry slot i; chains with a
    ''' table keep their table values.
    ''' </summary>
    Private Sub SetSpecial(ByVal i As Integer, ByVal Value As String)
        Dim dblValue As Double
        Dim blnReadOK As Boolean
        If blnLocked Or Chain_Number <> ChainNumber.Special_geometry_ASA Then Exit Sub
        Default1.ExtractLinearValue(Value, dblValue, 4, LengthUnits, blnReadOK)
        If blnReadOK And dblValue > 0 Then m_dblSpecial(i) = dblValue
    End Sub

    <Category("c Chain/Sprocket Data"), Description("Chain pitch.")>
    Public Property Chain_Pitch() As String
        Get
            Return Format(dblChainPitch, strDecimals + LengthUnits)
        End Get
        Set(ByVal Value As String)
            SetSpecial(0, Value)
        End Set
    End Property

    <Category("c Chain/Sprocket Data"), Description("Roller diameter of the chain.")>
    Public Property Roller_Diameter() As String
        Get
            Return Format(dblRollerDiameter, strDecimals + LengthUnits)
        End Get
        Set(ByVal Value As String)
            SetSpecial(1, Value)
        End Set
    End Property

    <Category("c Chain/Sprocket Data"), Description("Width of one strand of the sprocket.")>
    Public Property Sprocket_Width() As String
        Get
            Return Format(dblSprocketWidth, strDecimals + LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnReadOK As Boolean
            If blnLocked Or Chain_Number <> ChainNumber.Special_geometry_ASA Then Exit Property
            Default1.ExtractLinearValue(Value, dblValue, 4, LengthUnits, blnReadOK)
            If blnReadOK And dblValue > 0 Then
                m_dblSprocketWidth(1) = dblValue
                m_dblSprocketWidth(2) = dblValue
                m_dblSprocketWidth(3) = dblValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' Tooth side chamfer width; the chain tables give 0.125 pitch.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblChamferWidth() As Double
        Get
            If Chain_Number = ChainNumber.Special_geometry_ASA And m_dblSpecial(2) > 0 Then Return m_dblSpecial(2)
            Return 0.125 * dblChainPitch
        End Get
    End Property

    ''' <summary>
    ''' Tooth side chamfer depth; the chain tables give 0.5 pitch.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblChamferDepth() As Double
        Get
            If Chain_Number = ChainNumber.Special_geometry_ASA And m_dblSpecial(3) > 0 Then Return m_dblSpecial(3)
            Return 0.5 * dblChainPitch
        End Get
    End Property

    <Category("c Chain/Sprocket Data"), Description("Chamfer width of the tooth sides.")>
    Public Property Sprocket_Chamfer_Width() As String
        Get
            Return Format(dblChamferWidth, strDecimals + LengthUnits)
        End Get
        Set(ByVal Value As String)
            SetSpecial(2, Value)
        End Set
    End Property

    <Category("c Chain/Sprocket Data"), Description("Chamfer depth of the tooth sides.")>
    Public Property Sprocket_Chamfer_Depth() As String
        Get
            Return Format(dblChamferDepth, strDecimals + LengthUnits)
        End Get
        Set(ByVal Value As String)
            SetSpecial(3, Value)
        End Set
    End Property

    <Category("c Chain/Sprocket Data"), Description("Pitch Diameter is the circle through the roller centres.")>
    Public ReadOnly Property Diameter_Pitch() As String
        Get
            Return Format(dblPitchDiameter, strDecimals + LengthUnits)
        End Get
    End Property

    <Category("c Chain/Sprocket Data"), Description("Outside diameter of the sprocket.")>
    Public ReadOnly Property Sprocket_Outside_Diameter() As String
        Get
            Return Format(OD, strDecimals + LengthUnits)
        End Get
    End Property
#End Region

    ''' <summary>
    ''' One construction circle on the pitch diameter, centred at the origin, dimensioned as the
    ''' pitch diameter.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property colAuxiliarySketch() As Collection
        Get
            Dim colAux As New Collection
            Dim objCircle As New CircleCI
            colAux.Add(objCircle)
            objCircle.Xc = 0
            objCircle.Yc = 0
            objCircle.Zc = 0
            objCircle.Diameter = dblPitchDiameter
            objCircle.DimensionName(0) = "PitchDiameter"
            objCircle.DimensionOrientation(0) = EntitiesCI.DimensionOrient.Diameter
            objCircle.DimX(0) = dblPitchDiameter
            objCircle.DimY(0) = dblPitchDiameter
            objCircle.Construction = True
            Return colAux
        End Get
    End Property

#Region "Tooth Form ASME B29.10M / B29.15M"
    ''' <summary>
    ''' Points of the right-hand half of one tooth gap centred on +Y, sprocket centre at the origin.
    ''' The flank is an arc of radius dblRt (half the pitch) about ptCenter (= ptH), tangent to the
    ''' roller seat circle about the roller centre (0, Rp) in the direction of the seat angle
    ''' 35° + 60°/N below horizontal. ptE is the tip, where the flank crosses the tooth centre line
    ''' at 180°/N; ptF and ptI bound a straight section 10° either side of the tangent point; ptK
    ''' is the flank point nearest the Y axis. ptReliefCenter is the roller centre and
    ''' sglReliefRadius the seat radius.
    ''' </summary>
    Public Sub GetASME_B29_10_15_Points(ByRef ptE As PointF, ByRef ptF As PointF, ByRef ptH As PointF, ByRef ptI As PointF, ByRef ptK As PointF, ByRef ptCenter As PointF, ByRef ptReliefCenter As PointF, ByRef sglReliefRadius As Single)
        Dim Rp As Double = dblPitchDiameter / 2
        Dim Rs As Double = dblSeatRadius
        Dim Rt As Double = dblRt
        Dim phi As Double = (35 + 60 / intNumberofTeeth) * (PI / 180)
        Dim cx As Double = (Rs + Rt) * Cos(phi)
        Dim cy As Double = Rp - (Rs + Rt) * Sin(phi)
        ptCenter = New PointF(CSng(cx), CSng(cy))
        ptH = ptCenter
        ' Tip: far crossing of the flank circle with the tooth centre line.
        Dim rc As Double = Sqrt(cx ^ 2 + cy ^ 2)
        Dim alpha As Double = Atan(cx / cy) - PI / intNumberofTeeth
        Dim h As Double = Sin(alpha) * rc
        Dim d As Double = rc * Cos(alpha) + Sqrt(Max(Rt ^ 2 - h ^ 2, 0))
        ptE = New PointF(CSng(d * Sin(PI / intNumberofTeeth)), CSng(d * Cos(PI / intNumberofTeeth)))
        ' The tangent point seen from the flank centre lies at 180° - phi.
        Dim delta As Double = 10 * (PI / 180)
        ptF = New PointF(CSng(cx + Rt * Cos(PI - phi - delta)), CSng(cy + Rt * Sin(PI - phi - delta)))
        ptI = New PointF(CSng(cx + Rt * Cos(PI - phi + delta)), CSng(cy + Rt * Sin(PI - phi + delta)))
        ptK = New PointF(CSng(cx - Rt), CSng(cy))
        ptReliefCenter = New PointF(0, CSng(Rp))
        sglReliefRadius = CSng(Rs)
    End Sub
#End Region

#Region "Drawing"
    ''' <summary>
    ''' ANSI roller chain sprockets (and special geometry): one ring per strand, drawn as the DIN
    ''' form is, with the ANSI tooth profile.
    ''' </summary>
    Public Shared Sub RevolveSprocketANSI(ByVal s As Sprocket, ByVal myAP As AssyPosition, ByVal myInstance As Integer, ByVal G As Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        DrawStrands(s, myAP, G, myPen, sngEW, sngNS, Rotation, Scale, s.colANSIToothEntities(True))
    End Sub

    ''' <summary>
    ''' ASME B29.2M silent chain sprockets: the plain rim with the silent chain tooth outline.
    ''' </summary>
    Public Shared Sub RevolveSprocketASME(ByVal s As Sprocket, ByVal myAP As AssyPosition, ByVal myInstance As Integer, ByVal G As Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        DrawStrands(s, myAP, G, myPen, sngEW, sngNS, Rotation, Scale, Nothing)
        DrawToothCutASME(s, myAP, G, myPen, sngEW, sngNS, Rotation, Scale / s.Inch)
    End Sub

    ''' <summary>
    ''' ASME B29.10M / B29.15M sprockets: one ring per strand with the B29 tooth gap outline.
    ''' </summary>
    Public Shared Sub RevolveSprocketASME_B92_10_15(ByVal s As Sprocket, ByVal myAP As AssyPosition, ByVal myInstance As Integer, ByVal G As Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        DrawStrands(s, myAP, G, myPen, sngEW, sngNS, Rotation, Scale, s.colASME_B92_10M_15M_ToothEntities(True))
    End Sub

    ''' <summary>
    ''' Draws each strand as the outside circles of its two faces joined by edge lines, the centre
    ''' line, and, when a gap profile is given, that profile rotated to every tooth on each strand's
    ''' mid-plane. Strands are spaced by the transverse pitch s(s.intSeries) and centred on myAP.
    ''' </summary>
    Private Shared Sub DrawStrands(ByVal s As Sprocket, ByVal myAP As AssyPosition, ByVal G As Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single, ByVal colGap As Collection)
        Dim p3 As New Pen(Color.FromArgb(120, myPen.Color), 1 / G.DpiX)
        Dim p2 As New Pen(myPen.Color, 1 / G.DpiX)
        p2.DashPattern = New Single() {8.0F, 4.0F, 2.0F, 4.0F}
        Dim Z1 As Double = s.dblSprocketWidthTotal / 2
        Dim s2 As Double = -myAP.dblY
        Dim sc As Single = Scale / s.Inch
        For i As Integer = 0 To s.intNumberOfStrands - 1
            Dim z0 As Double = -Z1 + s(s.intSeries) * i
            Dim z1s As Double = z0 + s.dblSprocketWidth
            DrawRoutines.DrawCircle3d(G, p3, s.OD, myAP.dblX, s2, myAP.dblZ + z0, 0, sngEW, sngNS, 60, sc, 0.25, False, 0)
            DrawRoutines.DrawCircle3d(G, p3, s.OD, myAP.dblX, s2, myAP.dblZ + z1s, 0, sngEW, sngNS, 60, sc, 0.25, False, 0)
            DrawRoutines.DrawCylinderEdgesRev2(G, p3, "Z", s.OD, 0, 0, z0, s.OD, 0, 0, z1s, myAP.dblX, s2, myAP.dblZ, 0, 0, sngEW, sngNS, sc)
            If Not colGap Is Nothing Then
                Dim zm As Double = myAP.dblZ + z0 + s.dblSprocketWidth / 2
                For t As Integer = 0 To s.intNumberofTeeth - 1
                    Dim a As Double = Rotation + 2 * PI * t / s.intNumberofTeeth
                    For Each ent As Object In colGap
                        If TypeOf ent Is LineCI Then
                            Dim ln As LineCI = ent
                            Dim xs, ys, xe, ye As Double
                            RotateXY(ln.Xs, ln.Ys, a, xs, ys)
                            RotateXY(ln.Xe, ln.Ye, a, xe, ye)
                            DrawRoutines.DrawLine3dRev2(G, myPen, xs, ys, 0, xe, ye, 0, 0, 0, myAP.dblX, s2, zm, sngEW, sngNS, 0, sc, 1)
                        ElseIf TypeOf ent Is ArcByCSECI Then
                            ' Arcs are drawn as their chords in 8 steps about their centres.
                            Dim ar As ArcByCSECI = ent
                            Dim a0 As Double = Atan2(ar.Ys - ar.Yc, ar.Xs - ar.Xc)
                            Dim a1 As Double = Atan2(ar.Ye - ar.Yc, ar.Xe - ar.Xc)
                            Dim rr As Double = Sqrt((ar.Xs - ar.Xc) ^ 2 + (ar.Ys - ar.Yc) ^ 2)
                            If ar.Direction > 0 Then
                                If a1 < a0 Then a1 += 2 * PI
                            Else
                                If a1 > a0 Then a1 -= 2 * PI
                            End If
                            Dim xo, yo As Double
                            RotateXY(ar.Xs, ar.Ys, a, xo, yo)
                            For k As Integer = 1 To 8
                                Dim ak As Double = a0 + (a1 - a0) * k / 8
                                Dim xn, yn As Double
                                RotateXY(ar.Xc + rr * Cos(ak), ar.Yc + rr * Sin(ak), a, xn, yn)
                                DrawRoutines.DrawLine3dRev2(G, myPen, xo, yo, 0, xn, yn, 0, 0, 0, myAP.dblX, s2, zm, sngEW, sngNS, 0, sc, 1)
                                xo = xn : yo = yn
                            Next
                        End If
                    Next
                Next
            End If
        Next
        DrawRoutines.DrawLine3dRev2(G, p2, 0, 0, -Z1 / 0.8, 0, 0, Z1 / 0.8, 0, 0, myAP.dblX, s2, myAP.dblZ, sngEW, sngNS, 0, sc, 1)
        p2.Dispose()
        p3.Dispose()
    End Sub

    Private Shared Sub RotateXY(ByVal x As Double, ByVal y As Double, ByVal a As Double, ByRef xr As Double, ByRef yr As Double)
        xr = x * Cos(a) - y * Sin(a)
        yr = x * Sin(a) + y * Cos(a)
    End Sub
#End Region

End Class

''' <summary>
''' What the sprocket CAD panel creates: a whole part, or only the tooth sketch on the active part.
''' </summary>
Public Enum SprocketCreateInCAD
    Sprocket_Model
    Sprocket_Tooth_Entities
End Enum
