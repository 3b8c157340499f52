''' <summary>
''' Holds a component's material constants and exposes them in two forms: string properties grouped
''' for a property grid, and hidden Single properties that the string ones and other code read and
''' write. The string getters format the stored Single for display, and the string setters pass
''' edited text through ExtractSimpleValue, storing the result only when it reports success.
''' Compressive yield strength and specific weight are not plain fields: their getters pick a value
''' from the current Material and write it back into the backing field, so Material should be set
''' before they are read or serialized. SerializeMaterials and DeserializeMaterials carry the same
''' ten fields under matching prefixed keys.
''' </summary>
<Serializable()> Public MustInherit Class Materials
    Inherits HubBore

#Region "Options Serialization"
    ''' <summary>
    ''' These defaults hold only until a setter, a material lookup getter or DeserializeMaterials
    ''' replaces them.
    ''' </summary>
    Protected m_sngServiceFactor As Single = 1.0
    Protected m_sngTensileStrengthUltimatePSI As Single
    Protected m_sngSpecificWeightofMaterial As Single
    ''' <summary>
    ''' Despite the KSI suffix, this one field backs both sngModulusOfElasticityPSI and the
    ''' Modulus_of_Elasticity_KSI display property, with no conversion between them.
    ''' </summary>
    Protected m_sngModulusOfElasticityKSI As Single = 20000000.0
    Protected m_sngSafeBendingStressPSI As Single = 20000.0
    Protected m_sngCompressiveYieldStrengthPSI As Single
    Protected m_sngPoissonsRatio As Single = 0.3
    Protected m_sngShrinkageRate As Single = 0.0    'shrinkage rate of plastic gears.
    Protected m_sngBrinellHardness As Single = 150.0
    Protected m_enmMaterial As enmMaterial
    ''' <summary>
    ''' Keys carry a Materials_ prefix and must match those read in DeserializeMaterials exactly;
    ''' the enum is stored as its Integer value.
    ''' </summary>
    Public Sub SerializeMaterials(ByRef info As System.Runtime.Serialization.SerializationInfo)
        info.AddValue("Materials_m_sngServiceFactor", m_sngServiceFactor)
        info.AddValue("Materials_m_sngTensileStrengthUltimatePSI", m_sngTensileStrengthUltimatePSI)
        info.AddValue("Materials_m_sngSpecificWeightofMaterial", m_sngSpecificWeightofMaterial)
        info.AddValue("Materials_m_sngModulusOfElasticityKSI", m_sngModulusOfElasticityKSI)
        info.AddValue("Materials_m_sngSafeBendingStressPSI", m_sngSafeBendingStressPSI)
        info.AddValue("Materials_m_sngCompressiveYieldStrengthPSI", m_sngCompressiveYieldStrengthPSI)
        info.AddValue("Materials_m_sngPoissonsRatio", m_sngPoissonsRatio)
        info.AddValue("Materials_m_sngShrinkageRate", m_sngShrinkageRate)
        info.AddValue("Materials_m_sngBrinellHardness", m_sngBrinellHardness)
        info.AddValue("Materials_m_enmMaterial", CInt(m_enmMaterial))
    End Sub
    ''' <summary>
    ''' Reads every key that SerializeMaterials writes, and SerializationInfo throws a
    ''' SerializationException if any of them is absent. Values go straight into the fields,
    ''' bypassing the property getters and setters.
    ''' </summary>
    Public Sub DeserializeMaterials(ByRef info As System.Runtime.Serialization.SerializationInfo)
        m_sngServiceFactor = info.GetSingle("Materials_m_sngServiceFactor")
        m_sngTensileStrengthUltimatePSI = info.GetSingle("Materials_m_sngTensileStrengthUltimatePSI")
        m_sngSpecificWeightofMaterial = info.GetSingle("Materials_m_sngSpecificWeightofMaterial")
        m_sngModulusOfElasticityKSI = info.GetSingle("Materials_m_sngModulusOfElasticityKSI")
        m_sngSafeBendingStressPSI = info.GetSingle("Materials_m_sngSafeBendingStressPSI")
        m_sngCompressiveYieldStrengthPSI = info.GetSingle("Materials_m_sngCompressiveYieldStrengthPSI")
        m_sngPoissonsRatio = info.GetSingle("Materials_m_sngPoissonsRatio")
        m_sngShrinkageRate = info.GetSingle("Materials_m_sngShrinkageRate")
        m_sngBrinellHardness = info.GetSingle("Materials_m_sngBrinellHardness")
        ' The stored Integer is assigned straight back to the enum, so any number read here
        ' becomes the material that the lookup getters later switch on.
        m_enmMaterial = info.GetInt32("Materials_m_enmMaterial")
    End Sub
#End Region

#Region "enmMaterial Properties"

#Region "Browsable Properties"

    ''' <summary>
    ''' Changing the material changes what sngCompressiveYieldStrengthPSI and
    ''' sngSpecificWeightofMaterial return on their next read, since both getters look it up; their
    ''' backing fields are not touched until then.
    ''' </summary>
    <System.ComponentModel.Category("m Material Properties"),
    System.ComponentModel.Description("Defines the type of material to be used with this component.")>
    Public Property Material() As enmMaterial
        Get
            Return m_enmMaterial
        End Get
        Set(value As enmMaterial)
            m_enmMaterial = value
        End Set
    End Property

    <System.ComponentModel.Category("m Material Properties"),
    System.ComponentModel.Description("Defines the Safe Bending Strength, PSI for this component.  The safe stress is assumed to be 1/3 of the Tensile Strength.")>
    Public Property Safe_Bending_Strength_PSI() As String
        Get
            Return Format(sngSafeBendingStressPSI, "#,##0.0")
        End Get
        Set(Value As String)
            ' Commas are removed so the thousands separators produced by the getter's format can
            ' be typed back in.
            Value = Replace(Value, ",", "")
            Dim x As Double
            Dim bOK As Boolean
            ' When bOK comes back False the stored value is left as it was, so text that cannot be
            ' read is ignored without a message.
            ExtractSimpleValue(Value, x, 4, bOK)
            If bOK = True Then
                sngSafeBendingStressPSI = x
            End If
        End Set
    End Property

    <System.ComponentModel.Category("m Material Properties"),
    System.ComponentModel.Description("Defines the Modulus of Elasticity, KSI for this component ( KSI = PSI * 1000).  Select material type of 'Other' to manually change this value.")>
    Public Property Modulus_of_Elasticity_KSI() As String
        Get
            ' With only '#' placeholders, a value of zero displays as an empty string, and the
            ' default 20000000 displays as 20,000,000.
            Return Format(sngModulusOfElasticityPSI, "#,###.#")
        End Get
        Set(Value As String)
            Dim x As Double
            Dim bOK As Boolean
            ExtractSimpleValue(Value, x, 4, bOK)
            If bOK = True Then
                sngModulusOfElasticityPSI = CSng(x)
            End If
        End Set
    End Property

    <System.ComponentModel.Category("m Material Properties"),
    System.ComponentModel.Description("Defines the Tensile Strength, Ultimate PSI for this component.  Select material type of 'Other' to manually change this value.")>
    Public Property Tensile_Strength_Ultimate_PSI() As String
        Get
            ' Format '0' rounds to a whole number for display only; the stored Single keeps its
            ' fraction.
            Return Format(sngTensileStrengthUltimatePSI, "0")
        End Get
        Set(Value As String)
            Dim x As Double
            Dim bOK As Boolean
            ExtractSimpleValue(Value, x, 4, bOK)
            If bOK = True Then
                sngTensileStrengthUltimatePSI = CSng(x)
            End If
        End Set
    End Property

    <System.ComponentModel.Category("m Material Properties"),
    System.ComponentModel.Description("Defines the Compressive Yield Strength, PSI for this component.  Select material type of 'Other' to manually change this value.")>
    Public Property Compressive_Yield_Strength_PSI() As String
        Get
            ' Reading goes through the material lookup, so showing this value also refreshes the
            ' stored field.
            Return Format(sngCompressiveYieldStrengthPSI, "0")
        End Get
        Set(Value As String)
            Dim x As Double
            Dim bOK As Boolean
            ExtractSimpleValue(Value, x, 4, bOK)
            If bOK = True Then
                ' For any material except Other, the value stored here is replaced by the table
                ' value the next time the getter runs.
                sngCompressiveYieldStrengthPSI = CSng(x)
            End If
        End Set
    End Property

    <System.ComponentModel.Category("m Material Properties"),
    System.ComponentModel.Description("Defines the .  Select material type of 'Other' to manually change this value.")>
    Public Property Poissons_Ratio() As String
        Get
            ' Shown to two decimals, so the default 0.3 displays as 0.30.
            Return Format(sngPoissonsRatio, "0.00")
        End Get
        Set(Value As String)
            Dim x As Double
            Dim bOK As Boolean
            ExtractSimpleValue(Value, x, 4, bOK)
            If bOK = True Then
                sngPoissonsRatio = CSng(x)
            End If
        End Set
    End Property

    <System.ComponentModel.Category("m Material Properties"),
    System.ComponentModel.Description("Defines the shrinkage rate for plastic gears.  This is only used when inserting a tooth cut profile.  The value entered must be less than 0.0100 (0.0025 = 0.25%")>
    Public Property Shrinkage_Rate() As String
        Get
            Return Format(sngShrinkageRate, "0.0000")
        End Get
        Set(Value As String)
            Dim x As Double
            Dim bOK As Boolean
            ExtractSimpleValue(Value, x, 4, bOK)
            If bOK = True Then
                ' Any parsed value up to and including 0.05 is accepted: 0.0025 is stored, while
                ' 0.06 brings up the dialog and leaves the previous rate in place.
                If x <= 0.05 Then
                    sngShrinkageRate = CSng(x)
                Else
                    MessageBox.Show("The value entered must be less than 0.050", "GearTrax", MessageBoxButtons.OK)
                End If
            End If
        End Set
    End Property
#End Region '(end browsable properties)

#Region "Non-browsable Properties"

    ''' <summary>
    ''' The Single-typed properties from here on are hidden from the property grid; the string
    ''' properties above read and write through them.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property sngShrinkageRate() As Single
        Get
            Return m_sngShrinkageRate
        End Get
        Set(value As Single)
            m_sngShrinkageRate = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property sngPoissonsRatio() As Single
        Get
            Return m_sngPoissonsRatio
        End Get
        Set(value As Single)
            m_sngPoissonsRatio = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property sngSafeBendingStressPSI() As Single
        Get
            Return m_sngSafeBendingStressPSI
        End Get
        Set(value As Single)
            m_sngSafeBendingStressPSI = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property sngCompressiveYieldStrengthPSI() As Single
        Get
            Dim dblTemp As Double
            ' Each listed material maps to a fixed value and Other returns whatever was last
            ' stored; a material matching no case leaves dblTemp at 0.
            Select Case Material
                Case enmMaterial.Aluminum_6061
                    dblTemp = 0.0
                Case enmMaterial.Bronze_Ampco18
                    dblTemp = 145000
                Case enmMaterial.Cast_Iron
                    dblTemp = 109000
                Case enmMaterial.Nylon_66_20pgff
                    dblTemp = 14935
                Case enmMaterial.Phenolic
                    dblTemp = 32045
                Case enmMaterial.Steel_1141
                    dblTemp = 170000
                Case enmMaterial.Other
                    dblTemp = m_sngCompressiveYieldStrengthPSI
            End Select
            ' The getter writes the chosen value back to the field, so a later SerializeMaterials
            ' saves what was last read rather than what was last set.
            m_sngCompressiveYieldStrengthPSI = CSng(dblTemp)
            Return m_sngCompressiveYieldStrengthPSI
        End Get
        Set(value As Single)
            m_sngCompressiveYieldStrengthPSI = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property sngTensileStrengthUltimatePSI() As Single
        Get
            Return m_sngTensileStrengthUltimatePSI
        End Get
        Set(value As Single)
            m_sngTensileStrengthUltimatePSI = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property sngModulusOfElasticityPSI() As Single
        Get
            Return m_sngModulusOfElasticityKSI
        End Get
        Set(value As Single)
            m_sngModulusOfElasticityKSI = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property sngSpecificWeightofMaterial() As Single
        Get
            Dim dblTemp As Double
            ' Bands are tested from the highest down and the first match wins, so their order
            ' matters. A Material value of 25 fails the 101, 51, 40 and 30 tests and gets 0.258.
            ' Values of 101 and above return the stored field, and zero or below matches nothing
            ' and yields 0.
            Select Case Material
                Case Is >= 101
                    dblTemp = m_sngSpecificWeightofMaterial
                Case Is >= 51
                    dblTemp = 0.284 '0.284  7.86 g/cm³
                Case Is >= 40
                    dblTemp = 0.05
                Case Is >= 30
                    dblTemp = 0.04
                Case Is >= 20
                    dblTemp = 0.258
                Case Is >= 10
                    dblTemp = 0.269
                Case Is >= 1
                    dblTemp = 0.0975
            End Select
            ' Like the compressive yield getter, this overwrites the field, so a value from the
            ' setter survives a read only when the material value is 101 or above.
            m_sngSpecificWeightofMaterial = CSng(dblTemp)
            Return m_sngSpecificWeightofMaterial
        End Get
        Set(value As Single)
            m_sngSpecificWeightofMaterial = value
        End Set
    End Property

    ''' <summary>
    ''' A plain field wrapper with no material lookup, so hardness stays at its default of 150 until
    ''' it is set or deserialized.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property sngBrinellHardness() As Single
        Get
            Return m_sngBrinellHardness
        End Get
        Set(value As Single)
            m_sngBrinellHardness = value
        End Set
    End Property
#End Region '(end nonbrowsable properties)

#End Region 'end of enmMaterial properties region

End Class
