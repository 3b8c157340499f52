Imports System.ComponentModel

''' <summary>
''' Base of every component that takes a place in an assembly (HubBore and so every gear, and the
''' planet carrier): its name, part file name, internal id, colour, units and number formats.
''' Lengths are stored in the component's own units; Inch is 1 for inches and 25.4 for millimetres,
''' so a value written as x * Inch is x inches in either unit setting.
''' </summary>
<Serializable()> Public MustInherit Class Mating

    Private m_strName As String = ""
    Private m_strNameComponent As String = ""
    Private m_strInternalID As String = Guid.NewGuid().ToString
    Private m_colPart As Color = Color.DarkBlue
    Private m_strNotes As String = ""
    Private m_strPath As String = "File Not Saved"
    Private m_blnLocked As Boolean
    Private m_blnIsDirty As Boolean
    ''' <summary>
    ''' Read and written directly by the Units overrides of the subclasses.
    ''' </summary>
    Protected m_intUnits As ciUnits = ciUnits.Inches

    ''' <summary>
    ''' Internal name of the component, e.g. "SpurGear1"; AssyPosition.strComponentName refers to it
    ''' and the CAD part and sketch names are built from it.
    ''' </summary>
    <Browsable(False)>
    Public Property strName() As String
        Get
            Return m_strName
        End Get
        Set(ByVal value As String)
            m_strName = value
        End Set
    End Property

    ''' <summary>
    ''' The part's file name without extension, used when the part is created in CAD. Until it is
    ''' set the internal name stands in.
    ''' </summary>
    <Category("b Part Modeling"), Description("Name of the part file created in CAD.")>
    Public Property Name_Component() As String
        Get
            If m_strNameComponent = "" Then Return m_strName
            Return m_strNameComponent
        End Get
        Set(ByVal value As String)
            If m_strNameComponent <> value Then IsDirty = True
            m_strNameComponent = value
        End Set
    End Property

    ''' <summary>
    ''' A unique id made once when the component is created and saved with it, written to the CAD
    ''' part's custom properties to find the part again.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property strInternalID() As String
        Get
            Return m_strInternalID
        End Get
    End Property

    <Category("b Part Modeling"), Description("Colour of the component on the graphics screen.")>
    Public Property Part_Color() As Color
        Get
            Return m_colPart
        End Get
        Set(ByVal value As Color)
            m_colPart = value
        End Set
    End Property

    ''' <summary>
    ''' Folder the CAD files of the component are written to; empty until one is chosen.
    ''' </summary>
    <Browsable(False)>
    Public Property strPath() As String
        Get
            Return m_strPath
        End Get
        Set(ByVal value As String)
            m_strPath = value
        End Set
    End Property

    <Browsable(False)>
    Public Property strNotes() As String
        Get
            Return m_strNotes
        End Get
        Set(ByVal value As String)
            m_strNotes = value
        End Set
    End Property

    ''' <summary>
    ''' While set, the setters that test it leave their values unchanged.
    ''' </summary>
    <Browsable(False)>
    Public Property blnLocked() As Boolean
        Get
            Return m_blnLocked
        End Get
        Set(ByVal value As Boolean)
            m_blnLocked = value
        End Set
    End Property

    ''' <summary>
    ''' Set when a value of the component changes; a change also marks the active assembly as
    ''' changed so that it is offered for saving.
    ''' </summary>
    <Browsable(False)>
    Public Property IsDirty() As Boolean
        Get
            Return m_blnIsDirty
        End Get
        Set(ByVal value As Boolean)
            m_blnIsDirty = value
            If value AndAlso Default1.objAssemblyGearTeq IsNot Nothing Then Default1.objAssemblyGearTeq.IsDirty = True
        End Set
    End Property

    <Category("b Part Modeling"), Description("Sets the units for the component, select inches or mm.")>
    Public Overridable Property Units() As ciUnits
        Get
            Return m_intUnits
        End Get
        Set(ByVal value As ciUnits)
            m_intUnits = value
        End Set
    End Property

    ''' <summary>
    ''' Length of one inch in the component's units: 1 for inches, 25.4 for millimetres.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property Inch() As Double
        Get
            If Units = ciUnits.Inches Then Return 1.0# Else Return 25.4#
        End Get
    End Property

    ''' <summary>
    ''' Unit text appended to formatted lengths and read back by ExtractLinearValue.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property LengthUnits() As String
        Get
            If Units = ciUnits.Inches Then Return " in" Else Return " mm"
        End Get
    End Property

    ''' <summary>
    ''' Number format for lengths with the decimal places chosen in the options, e.g. "0.0000".
    ''' </summary>
    <Browsable(False)>
    Public Overridable ReadOnly Property strDecimals() As String
        Get
            Return Default1.DecimalFormat(Default1.objOptions.Decimal_Places)
        End Get
    End Property

    ''' <summary>
    ''' Number format for angles: one place fewer than lengths, at least one.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property strAnglePlaces() As String
        Get
            Return Default1.DecimalFormat(Math.Max(1, CInt(Default1.objOptions.Decimal_Places) - 1))
        End Get
    End Property

End Class
