''' <summary>
''' Stores a set of hub values (projection, hub diameter, chamfer and mounting bushing side) behind
''' plain get/set properties, with no checks or derived values, plus an emptiness flag that callers
''' set themselves.
''' </summary>
Public Class CopyHub

    Dim m_dblProjection As Double
    Dim m_dblHubDiameter As Double
    Dim m_dblChamfer As Double
    ''' <summary>
    ''' Starts True, so a new instance reports empty until a caller sets IsEmpty to False; assigning
    ''' the other properties never clears it.
    ''' </summary>
    Dim m_blnIsEmpty As Boolean = True
    Dim m_BushingSide As HubBore.BushingSide

    Public Property IsEmpty As Boolean
        Get
            Return m_blnIsEmpty
        End Get
        Set(value As Boolean)
            m_blnIsEmpty = value
        End Set
    End Property

    ''' <summary>
    ''' No range check here or in the other Double setters, so negative, zero or NaN values are
    ''' stored as given.
    ''' </summary>
    Public Property dblProjection As Double
        Get
            Return m_dblProjection
        End Get
        Set(ByVal value As Double)
            m_dblProjection = value
        End Set
    End Property

    Public Property dblHubDiameter As Double
        Get
            Return m_dblHubDiameter
        End Get
        Set(ByVal value As Double)
            m_dblHubDiameter = value
        End Set
    End Property

    Public Property dblChamfer As Double
        Get
            Return m_dblChamfer
        End Get
        Set(ByVal value As Double)
            m_dblChamfer = value
        End Set
    End Property

    ''' <summary>
    ''' Only this property carries a Category, so a property grid that reads it lists this one under
    ''' "z Hub Data".
    ''' </summary>
    <System.ComponentModel.Category("z Hub Data")>
    Public Property Mounting_Bushing_Side As HubBore.BushingSide
        Get
            Return m_BushingSide
        End Get
        Set(ByVal value As HubBore.BushingSide)
            m_BushingSide = value
        End Set
    End Property

End Class
