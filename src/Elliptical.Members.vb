Partial Public Class Elliptical

    ''' <summary>Set when a design value is changed to a different one; cleared when the gear is saved or rebuilt.</summary>
    <NonSerialized()> Private m_blnIsDirty As Boolean

    <System.ComponentModel.Browsable(False)> Public Property IsDirty() As Boolean
        Get
            Return m_blnIsDirty
        End Get
        Set(ByVal value As Boolean)
            m_blnIsDirty = value
        End Set
    End Property

    ''' <summary>Format pattern of angles: the length pattern's decimal places less one, at least "0.0".</summary>
    <System.ComponentModel.Browsable(False)> Public ReadOnly Property strAnglePlaces() As String
        Get
            Return If(Units = ciUnits.Inches, "0.000", "0.00")
        End Get
    End Property

End Class
