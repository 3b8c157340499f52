''' <summary>
''' A split taper (Taper-Lock) bushing: its size series and the catalogue dimensions of that size,
''' in inches. The bushing has an 8 degree included taper.
''' </summary>
<Serializable()> Public Class Bushing

    ''' <summary>
    ''' Bushing size; the number gives the large-end diameter class and the length in tenths of
    ''' an inch (1210: 12 class, 1.0 inch long).
    ''' </summary>
    Public Enum MountingStyle
        None = 0
        TL_1008 = 1
        TL_1108 = 2
        TL_1210 = 3
        TL_1610 = 4
        TL_2012 = 5
        TL_2517 = 6
        TL_3020 = 7
    End Enum

    Private m_Style As MountingStyle = MountingStyle.None

    ' Large-end diameter, length and largest bore per size, inches, in MountingStyle order.
    Private Shared ReadOnly dblLargeEnd() As Double = {0, 1.375, 1.5, 1.875, 2.25, 2.75, 3.375, 4.25}
    Private Shared ReadOnly dblLength() As Double = {0, 0.875, 0.875, 1.0, 1.0, 1.25, 1.75, 2.0}
    Private Shared ReadOnly dblMaxBore() As Double = {0, 1.0, 1.125, 1.25, 1.6875, 2.0, 2.6875, 3.25}

    Public Sub New()
    End Sub

    Public Sub New(ByVal enmStyle As MountingStyle)
        m_Style = enmStyle
    End Sub

    Public Property Style() As MountingStyle
        Get
            Return m_Style
        End Get
        Set(ByVal value As MountingStyle)
            m_Style = value
        End Set
    End Property

    Public ReadOnly Property Diameter_Large_End() As Double
        Get
            Return dblLargeEnd(m_Style)
        End Get
    End Property

    Public ReadOnly Property Length() As Double
        Get
            Return dblLength(m_Style)
        End Get
    End Property

    Public ReadOnly Property Bore_Maximum() As Double
        Get
            Return dblMaxBore(m_Style)
        End Get
    End Property

    Public ReadOnly Property Taper_Angle_Included() As Double
        Get
            Return 8.0#
        End Get
    End Property

End Class
