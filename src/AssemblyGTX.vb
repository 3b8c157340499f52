''' <summary>
''' One assembly of a gear family: its positions (colAssyPositions, AssyPosition) and components
''' (colAssyComponents), both 1-based, the .gtx file it is saved to, and the planetary set-up of a
''' spur assembly. The whole object is saved with SoapFormatter as the .gtx file.
''' </summary>
<Serializable()> Public Class AssemblyGTX

    Public colAssyPositions As New Collection
    Public colAssyComponents As New Collection

    Private m_strFullAssyName As String = ""
    Private m_strNameAssembly As String = ""
    Private m_blnIsDirty As Boolean
    Private m_PlanetMode As Options.PlanetMode = Options.PlanetMode.None
    Private m_intPlanets As Short = 3
    Private m_dblPlanetPositions As Double()
    Private m_SpurGearMode As SpurGearMode = SpurGearMode.External_Set

    <NonSerialized()> Private m_apSun, m_apRing, m_apPlanet1, m_apPlanet2, m_apCarrier As AssyPosition
    ''' <summary>
    ''' Names of the components already placed in the CAD assembly during the current creation.
    ''' </summary>
    <NonSerialized()> Private m_colCadPlaced As List(Of String)

    ''' <summary>
    ''' Full path of the .gtx file, or just a default name while the assembly was never saved.
    ''' </summary>
    Public Property strFullAssyName() As String
        Get
            Return m_strFullAssyName
        End Get
        Set(ByVal value As String)
            m_strFullAssyName = value
        End Set
    End Property

    ''' <summary>
    ''' Folder of the .gtx file with a closing backslash; empty while the assembly has no folder
    ''' (never saved).
    ''' </summary>
    Public ReadOnly Property strAssyPath() As String
        Get
            Dim strDir As String = ""
            If m_strFullAssyName.Contains("\") Or m_strFullAssyName.Contains("/") Then
                strDir = m_strFullAssyName.Substring(0, Math.Max(m_strFullAssyName.LastIndexOf("\"), m_strFullAssyName.LastIndexOf("/")))
            End If
            If strDir = "" Then Return ""
            Return strDir & "\"
        End Get
    End Property

    ''' <summary>
    ''' The folder CAD files of the assembly go to: the .gtx folder.
    ''' </summary>
    Public ReadOnly Property Path_Assembly() As String
        Get
            Return strAssyPath
        End Get
    End Property

    ''' <summary>
    ''' The .gtx file name without folder and extension.
    ''' </summary>
    Public ReadOnly Property strSimpleAssyName() As String
        Get
            Dim strName As String = m_strFullAssyName.Substring(Math.Max(m_strFullAssyName.LastIndexOf("\"), m_strFullAssyName.LastIndexOf("/")) + 1)
            If strName.ToLower.EndsWith(".gtx") Then strName = strName.Substring(0, strName.Length - 4)
            Return strName
        End Get
    End Property

    ''' <summary>
    ''' Name of the assembly, used for the CAD assembly and as the start of the part names; the
    ''' simple file name until one is given.
    ''' </summary>
    Public Property Name_Assembly() As String
        Get
            If m_strNameAssembly = "" Then Return strSimpleAssyName
            Return m_strNameAssembly
        End Get
        Set(ByVal value As String)
            m_strNameAssembly = value
        End Set
    End Property

    Public Property IsDirty() As Boolean
        Get
            Return m_blnIsDirty
        End Get
        Set(ByVal value As Boolean)
            m_blnIsDirty = value
        End Set
    End Property

    ''' <summary>
    ''' Kind of spur set (the spur screen's mode box): sets the first two gears external, internal,
    ''' rack or face to match (a face set has the face gear first, a rack set the rack second).
    ''' </summary>
    Public Property Spur_Gear_Mode() As SpurGearMode
        Get
            Return m_SpurGearMode
        End Get
        Set(ByVal value As SpurGearMode)
            m_SpurGearMode = value
            If colAssyPositions.Count < 2 OrElse Not TypeOf colAssyPositions(1).objComponent Is Spur _
                OrElse Not TypeOf colAssyPositions(2).objComponent Is Spur Then Exit Property
            Dim enm1 As Spur.ExternalInternalRack = Spur.ExternalInternalRack.External
            Dim enm2 As Spur.ExternalInternalRack = Spur.ExternalInternalRack.External
            Select Case value
                Case SpurGearMode.Face_Gear_Set : enm1 = Spur.ExternalInternalRack.Face
                Case SpurGearMode.Internal_Set : enm2 = Spur.ExternalInternalRack.Internal
                Case SpurGearMode.Rack_and_Pinion : enm2 = Spur.ExternalInternalRack.Rack
            End Select
            colAssyPositions(1).objComponent.External_Internal_Rack = enm1
            colAssyPositions(2).objComponent.External_Internal_Rack = enm2
        End Set
    End Property

#Region "Planetary"

    ''' <summary>
    ''' Planetary figure of a spur assembly; None for an ordinary gear set. PlanetMode is the same
    ''' value.
    ''' </summary>
    Public Property Mode_Planet() As Options.PlanetMode
        Get
            Return m_PlanetMode
        End Get
        Set(ByVal value As Options.PlanetMode)
            m_PlanetMode = value
            m_apSun = Nothing : m_apRing = Nothing : m_apPlanet1 = Nothing : m_apPlanet2 = Nothing : m_apCarrier = Nothing
        End Set
    End Property

    Public Property PlanetMode() As Options.PlanetMode
        Get
            Return Mode_Planet
        End Get
        Set(ByVal value As Options.PlanetMode)
            Mode_Planet = value
        End Set
    End Property

    Public Property intPlanets() As Short
        Get
            Return m_intPlanets
        End Get
        Set(ByVal value As Short)
            m_intPlanets = value
        End Set
    End Property

    Public Property Number_of_Planets() As Short
        Get
            Return m_intPlanets
        End Get
        Set(ByVal value As Short)
            m_intPlanets = value
        End Set
    End Property

    ''' <summary>
    ''' Angle of each planet about the centre, degrees, planet 1 first. Until set (or when fewer
    ''' angles than planets are set) the planets are spaced evenly from 0.
    ''' </summary>
    Public Property dblPlanetPositions() As Double()
        Get
            If m_dblPlanetPositions Is Nothing OrElse m_dblPlanetPositions.Length < m_intPlanets Then
                Dim dbl(Math.Max(0, m_intPlanets - 1)) As Double
                For i As Integer = 0 To m_intPlanets - 1
                    dbl(i) = 360.0# / m_intPlanets * i
                Next
                Return dbl
            End If
            Return m_dblPlanetPositions
        End Get
        Set(ByVal value As Double())
            m_dblPlanetPositions = value
        End Set
    End Property

    Public ReadOnly Property dblPlanetPosition(ByVal intPlanet As Integer) As Double
        Get
            Return dblPlanetPositions(intPlanet)
        End Get
    End Property

    ''' <summary>
    ''' Finds the sun, ring, planets and carrier among the positions from the gear types of the
    ''' positions (and the carrier from its component).
    ''' </summary>
    Public Sub SetPlanetaryAPs()
        m_apSun = Nothing : m_apRing = Nothing : m_apPlanet1 = Nothing : m_apPlanet2 = Nothing : m_apCarrier = Nothing
        For Each ap As AssyPosition In colAssyPositions
            Dim strType As String = ap.GearType.ToString
            If TypeOf ap.objComponent Is PlanetCarrier OrElse strType.StartsWith("Planet_Carrier") Then
                If m_apCarrier Is Nothing Then m_apCarrier = ap
            ElseIf strType.StartsWith("Sun") Then
                If m_apSun Is Nothing Then m_apSun = ap
            ElseIf strType.StartsWith("Ring") Then
                If m_apRing Is Nothing Then m_apRing = ap
            ElseIf strType.StartsWith("Planet") Or strType.StartsWith("Revolving") Then
                If m_apPlanet1 Is Nothing Then
                    m_apPlanet1 = ap
                ElseIf m_apPlanet2 Is Nothing Then
                    m_apPlanet2 = ap
                End If
            End If
        Next
    End Sub

    Public ReadOnly Property apSun() As AssyPosition
        Get
            If m_apSun Is Nothing Then SetPlanetaryAPs()
            Return m_apSun
        End Get
    End Property

    Public ReadOnly Property apRing() As AssyPosition
        Get
            If m_apRing Is Nothing Then SetPlanetaryAPs()
            Return m_apRing
        End Get
    End Property

    Public ReadOnly Property apPlanet_1() As AssyPosition
        Get
            If m_apPlanet1 Is Nothing Then SetPlanetaryAPs()
            Return m_apPlanet1
        End Get
    End Property

    Public ReadOnly Property apPlanet_2() As AssyPosition
        Get
            If m_apPlanet2 Is Nothing Then SetPlanetaryAPs()
            Return m_apPlanet2
        End Get
    End Property

    Public ReadOnly Property apPlanet_Carrier() As AssyPosition
        Get
            If m_apCarrier Is Nothing Then SetPlanetaryAPs()
            Return m_apCarrier
        End Get
    End Property

    ''' <summary>
    ''' Speed ratio of sun to carrier with the ring held: 1 + Zring / Zsun, and for a compound
    ''' planet (planet 1 on the sun, planet 2 on the ring) 1 + (Zring * Zplanet1) / (Zsun *
    ''' Zplanet2). 1 when the set has no sun or no ring.
    ''' </summary>
    Public ReadOnly Property dblPlanetRatio() As Double
        Get
            If apSun Is Nothing OrElse apRing Is Nothing Then Return 1.0#
            Dim dblZs As Double = apSun.objComponent.intNumberOfTeeth
            Dim dblZr As Double = apRing.objComponent.intNumberOfTeeth
            If dblZs = 0 Then Return 1.0#
            If apPlanet_1 IsNot Nothing AndAlso apPlanet_2 IsNot Nothing Then
                Dim dblZp1 As Double = apPlanet_1.objComponent.intNumberOfTeeth
                Dim dblZp2 As Double = apPlanet_2.objComponent.intNumberOfTeeth
                If dblZp2 <> 0 Then Return 1.0# + (dblZr * dblZp1) / (dblZs * dblZp2)
            End If
            Return 1.0# + dblZr / dblZs
        End Get
    End Property

    Public ReadOnly Property Gear_Ratio() As String
        Get
            Return Format(dblPlanetRatio, "0.0000") & ":1"
        End Get
    End Property

#End Region

#Region "CAD creation"

    ''' <summary>
    ''' True when the named component was already placed in the CAD assembly in this creation run.
    ''' </summary>
    Public Function Component_Exists(ByVal strName As String) As Boolean
        Return m_colCadPlaced IsNot Nothing AndAlso m_colCadPlaced.Contains(strName)
    End Function

    Public Function Item(ByVal strName As String) As Boolean
        Return Component_Exists(strName)
    End Function

    ''' <summary>
    ''' Records that a component was placed in the CAD assembly; Clear starts a new run.
    ''' </summary>
    Public Sub SetComponentPlaced(ByVal strName As String)
        If m_colCadPlaced Is Nothing Then m_colCadPlaced = New List(Of String)
        If Not m_colCadPlaced.Contains(strName) Then m_colCadPlaced.Add(strName)
    End Sub

    Public Sub ClearComponentsPlaced()
        m_colCadPlaced = Nothing
    End Sub

#End Region

End Class
