''' <summary>
''' Holds form state (the selected tab, a joined-parts flag, and whether an internal spline serves
''' as the bore for the pinion and for the gear), each kept in a private field behind a read/write
''' property that stores and returns values without checks.
''' </summary>
Public Class FormControls
    Public Enum enmGearTraxTabs
        Spur_Helical
        Bevel_Gears
        Sprockets
        Synchronous_Belt_Pulleys
        Belt_Pulleys
        Worm_Gears
        Splines
        Cycloidal
        Elliptical
        General_Options
    End Enum
    ''' <summary>
    ''' Starts on Spur_Helical, the first enum member (value 0), so a new instance reports that tab
    ''' until GearTraxTabs is assigned.
    ''' </summary>
    Private m_GearTraxTabs As enmGearTraxTabs = enmGearTraxTabs.Spur_Helical
    Private m_blnJoinedParts As Boolean = False
    Public Property blnJoinedParts() As Boolean
        Get
            Return m_blnJoinedParts
        End Get
        Set(ByVal value As Boolean)
            m_blnJoinedParts = value
        End Set
    End Property
    ''' <summary>
    ''' With no initializers, both flags start False, the Boolean default.
    ''' </summary>
    Private m_blnInternalSplineasBoreforPinion As Boolean
    Private m_blnInternalSplineasBoreforGear As Boolean
    Public Property blnInternalSplineasBoreforPinion() As Boolean
        Get
            Return m_blnInternalSplineasBoreforPinion
        End Get
        Set(ByVal value As Boolean)
            m_blnInternalSplineasBoreforPinion = value
        End Set
    End Property
    Public Property blnInternalSplineasBoreforGear() As Boolean
        Get
            Return m_blnInternalSplineasBoreforGear
        End Get
        Set(ByVal value As Boolean)
            m_blnInternalSplineasBoreforGear = value
        End Set
    End Property
    Public Property GearTraxTabs() As enmGearTraxTabs
        Get
            Return m_GearTraxTabs
        End Get
        Set(ByVal value As enmGearTraxTabs)
            m_GearTraxTabs = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the same literal on every call; no field backs it, so nothing can change it.
    ''' </summary>
    Public ReadOnly Property Menu As String
        Get
            Return "Menu"
        End Get
    End Property
End Class
