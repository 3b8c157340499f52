''' <summary>
''' A company's own tooth proportions for spur gears (three are kept in the options, objCS1 to
''' objCS3), exported and imported as .xml with CompanyStandards. The values are edited as text:
''' coefficients as plain numbers, the pressure angle in degrees.
''' </summary>
<Serializable()> Public Class CompanyStandard

    Private m_dblCoefficientAddendum As Double = 1.0
    Private m_dblCoefficientClearance As Double = 0.25
    Private m_dblCoefficientClearanceAdditional As Double = 0.002
    Private m_dblCoefficientFillet As Double = 0.3
    Private m_dblPressureAngleNormal As Double = 20.0

    Public Property Coefficient_Addendum() As String
        Get
            Return Format(m_dblCoefficientAddendum, "0.0000")
        End Get
        Set(ByVal value As String)
            SetSimple(value, m_dblCoefficientAddendum)
        End Set
    End Property

    Public Property Coefficient_Clearance() As String
        Get
            Return Format(m_dblCoefficientClearance, "0.0000")
        End Get
        Set(ByVal value As String)
            SetSimple(value, m_dblCoefficientClearance)
        End Set
    End Property

    ''' <summary>
    ''' Clearance added to the coefficient clearance, as a length in inches.
    ''' </summary>
    Public Property Coefficient_Clearance_Additional() As String
        Get
            Return Format(m_dblCoefficientClearanceAdditional, "0.0000")
        End Get
        Set(ByVal value As String)
            SetSimple(value, m_dblCoefficientClearanceAdditional)
        End Set
    End Property

    Public Property Coefficient_Fillet() As String
        Get
            Return Format(m_dblCoefficientFillet, "0.0000")
        End Get
        Set(ByVal value As String)
            SetSimple(value, m_dblCoefficientFillet)
        End Set
    End Property

    Public Property Pressure_Angle_Normal() As String
        Get
            Return Format(m_dblPressureAngleNormal, "0.0000" & Default1.Angle_Units)
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double, blnOK As Boolean
            ExtractDegreeValue(value, dblValue, 4, blnOK)
            If blnOK AndAlso dblValue > 0 AndAlso dblValue < 90 Then m_dblPressureAngleNormal = dblValue
        End Set
    End Property

    ''' <summary>Addendum coefficient as a number, for Spur.</summary>
    Public ReadOnly Property dblAddendumCoefficient() As Double
        Get
            Return m_dblCoefficientAddendum
        End Get
    End Property

    ''' <summary>Clearance coefficient as a number, for Spur.</summary>
    Public ReadOnly Property dblClearanceCoefficient() As Double
        Get
            Return m_dblCoefficientClearance
        End Get
    End Property

    ''' <summary>Additional clearance in inches, for Spur.</summary>
    Public ReadOnly Property dblClearanceAdditional() As Double
        Get
            Return m_dblCoefficientClearanceAdditional
        End Get
    End Property

    ''' <summary>Fillet radius coefficient as a number, for Spur.</summary>
    Public ReadOnly Property dblFilletCoefficient() As Double
        Get
            Return m_dblCoefficientFillet
        End Get
    End Property

    ''' <summary>Normal pressure angle in degrees, for Spur.</summary>
    Public ReadOnly Property dblPressureAngleNormal() As Double
        Get
            Return m_dblPressureAngleNormal
        End Get
    End Property

    ''' <summary>
    ''' Typed coefficient; text that is not a number, or is negative, leaves the value unchanged.
    ''' </summary>
    Private Sub SetSimple(ByVal strValue As String, ByRef dblField As Double)
        Dim dblValue As Double, blnOK As Boolean
        ExtractSimpleValue(strValue, dblValue, 4, blnOK)
        If blnOK AndAlso dblValue >= 0 Then dblField = dblValue
    End Sub

End Class
