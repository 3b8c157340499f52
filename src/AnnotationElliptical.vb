Imports System.ComponentModel
Imports GearTrax.OrderedPropertyGrid

''' <summary>
''' Annotation choices of the elliptical gear.
''' Every item starts True, so a new instance annotates everything it supports.
''' </summary>
<Serializable>
<TypeConverter(GetType(PropertySorter))>
Public Class AnnotationElliptical
    ''' <summary>
    ''' All thirteen flags are declared in one statement, and each initializer sets True. The
    ''' properties below only read and write these fields, with no validation and no change
    ''' notification, so an edit in the property grid lands straight in the field. With the
    ''' runtime's Serializable formatters, the private field names are what gets stored, so renaming
    ''' a field changes the saved form even when no property name changes.
    ''' </summary>
    Private m_blnDiametral_Pitch As Boolean = True, m_blnModular As Boolean = True, m_blnCircular_Pitch As Boolean = True, m_blnPitch_Curve_Length As Boolean = True, m_blnMajor_Pitch_Radius As Boolean = True, m_blnMinor_Pitch_Radius As Boolean = True, m_blnMajor_Outside_Radius As Boolean = True, m_blnMinor_Outside_Radius As Boolean = True, m_blnNumber_of_Teeth As Boolean = True, m_blnNumber_of_Lobes As Boolean = True, m_blnPressure_Angle As Boolean = True, m_blnThickness As Boolean = True, m_blnBacklash As Boolean = True
    ''' <summary>
    ''' Every property of this class shares this single category, so a PropertyGrid shows them as
    ''' one group. They all carry the same Description, which the grid shows in its help pane for
    ''' whichever item is selected. The PropertyOrder numbers rise by ten, from 0 to 120, in the
    ''' same sequence as the lines CreateAnnotationString writes.
    ''' </summary>
    <Category("a Elliptical")>
    <PropertyOrder(0)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Diametral_Pitch As Boolean
        Get
            Return m_blnDiametral_Pitch
        End Get
        Set(value As Boolean)
            m_blnDiametral_Pitch = value
        End Set
    End Property
    ''' <summary>
    ''' The property is named Modular, but the line it controls uses "Module" both as its label and
    ''' as its quoted property name.
    ''' </summary>
    <Category("a Elliptical")>
    <PropertyOrder(10)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Modular As Boolean
        Get
            Return m_blnModular
        End Get
        Set(value As Boolean)
            m_blnModular = value
        End Set
    End Property
    <Category("a Elliptical")>
    <PropertyOrder(20)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Circular_Pitch As Boolean
        Get
            Return m_blnCircular_Pitch
        End Get
        Set(value As Boolean)
            m_blnCircular_Pitch = value
        End Set
    End Property
    <Category("a Elliptical")>
    <PropertyOrder(30)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Curve_Length As Boolean
        Get
            Return m_blnPitch_Curve_Length
        End Get
        Set(value As Boolean)
            m_blnPitch_Curve_Length = value
        End Set
    End Property
    ''' <summary>
    ''' Major and minor pitch radius are separate flags, and each produces exactly one line. The
    ''' spline classes differ here: one diameter flag there writes both a Max and a Min line.
    ''' </summary>
    <Category("a Elliptical")>
    <PropertyOrder(40)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Major_Pitch_Radius As Boolean
        Get
            Return m_blnMajor_Pitch_Radius
        End Get
        Set(value As Boolean)
            m_blnMajor_Pitch_Radius = value
        End Set
    End Property
    <Category("a Elliptical")>
    <PropertyOrder(50)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Minor_Pitch_Radius As Boolean
        Get
            Return m_blnMinor_Pitch_Radius
        End Get
        Set(value As Boolean)
            m_blnMinor_Pitch_Radius = value
        End Set
    End Property
    <Category("a Elliptical")>
    <PropertyOrder(60)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Major_Outside_Radius As Boolean
        Get
            Return m_blnMajor_Outside_Radius
        End Get
        Set(value As Boolean)
            m_blnMajor_Outside_Radius = value
        End Set
    End Property
    <Category("a Elliptical")>
    <PropertyOrder(70)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Minor_Outside_Radius As Boolean
        Get
            Return m_blnMinor_Outside_Radius
        End Get
        Set(value As Boolean)
            m_blnMinor_Outside_Radius = value
        End Set
    End Property
    <Category("a Elliptical")>
    <PropertyOrder(80)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Number_of_Teeth As Boolean
        Get
            Return m_blnNumber_of_Teeth
        End Get
        Set(value As Boolean)
            m_blnNumber_of_Teeth = value
        End Set
    End Property
    ''' <summary>
    ''' Number_of_Lobes controls a line whose label is only "Lobes:", while the quoted name keeps
    ''' the full "Number of Lobes".
    ''' </summary>
    <Category("a Elliptical")>
    <PropertyOrder(90)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Number_of_Lobes As Boolean
        Get
            Return m_blnNumber_of_Lobes
        End Get
        Set(value As Boolean)
            m_blnNumber_of_Lobes = value
        End Set
    End Property
    <Category("a Elliptical")>
    <PropertyOrder(100)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pressure_Angle As Boolean
        Get
            Return m_blnPressure_Angle
        End Get
        Set(value As Boolean)
            m_blnPressure_Angle = value
        End Set
    End Property
    <Category("a Elliptical")>
    <PropertyOrder(110)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Thickness As Boolean
        Get
            Return m_blnThickness
        End Get
        Set(value As Boolean)
            m_blnThickness = value
        End Set
    End Property
    ''' <summary>
    ''' Backlash is last in PropertyOrder and also last in CreateAnnotationString, so when enabled
    ''' its line always ends the result.
    ''' </summary>
    <Category("a Elliptical")>
    <PropertyOrder(120)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Backlash As Boolean
        Get
            Return m_blnBacklash
        End Get
        Set(value As Boolean)
            m_blnBacklash = value
        End Set
    End Property
    ''' <summary>
    ''' One CRLF-terminated line per enabled item: the padded label, strHeader and the quoted custom
    ''' property name the part carries. Empty when nothing is enabled.
    ''' </summary>
    Public Function CreateAnnotationString(strHeader As String) As String
        ' The result is built by appending to this empty string. With every flag False the
        ' function returns "", not Nothing.
        Dim strData As String = ""
        ' Each label is padded on the right to 25 characters so that strHeader starts in the same
        ' column on every line; "Diametral Pitch:" has 16 characters and gains 9 spaces. PadRight
        ' never truncates, so a label longer than 25 would push its own header to the right. The
        ' longest label here, "Major Outside Radius:", has 21 characters.
        Dim shtLength As Short = 25
        ' Each line is CadCase's result for the padded label, then strHeader exactly as given with
        ' no separator, then the item name wrapped in literal double quotes, then CRLF. Each
        ' tripled quote in the VB literal yields one quote character. With strHeader "X" and only
        ' this flag set, the line ends in X"Diametral Pitch" followed by CRLF.
        If Diametral_Pitch Then strData += CadCase("Diametral Pitch:".PadRight(shtLength)) + strHeader + """Diametral Pitch""" + vbCrLf
        If Modular Then strData += CadCase("Module:".PadRight(shtLength)) + strHeader + """Module""" + vbCrLf
        If Circular_Pitch Then strData += CadCase("Circular Pitch:".PadRight(shtLength)) + strHeader + """Circular Pitch""" + vbCrLf
        If Pitch_Curve_Length Then strData += CadCase("Pitch Curve Length:".PadRight(shtLength)) + strHeader + """Pitch Curve Length""" + vbCrLf
        If Major_Pitch_Radius Then strData += CadCase("Major Pitch Radius:".PadRight(shtLength)) + strHeader + """Major Pitch Radius""" + vbCrLf
        If Minor_Pitch_Radius Then strData += CadCase("Minor Pitch Radius:".PadRight(shtLength)) + strHeader + """Minor Pitch Radius""" + vbCrLf
        If Major_Outside_Radius Then strData += CadCase("Major Outside Radius:".PadRight(shtLength)) + strHeader + """Major Outside Radius""" + vbCrLf
        If Minor_Outside_Radius Then strData += CadCase("Minor Outside Radius:".PadRight(shtLength)) + strHeader + """Minor Outside Radius""" + vbCrLf
        If Number_of_Teeth Then strData += CadCase("Number of Teeth:".PadRight(shtLength)) + strHeader + """Number of Teeth""" + vbCrLf
        If Number_of_Lobes Then strData += CadCase("Lobes:".PadRight(shtLength)) + strHeader + """Number of Lobes""" + vbCrLf
        If Pressure_Angle Then strData += CadCase("Pressure Angle:".PadRight(shtLength)) + strHeader + """Pressure Angle""" + vbCrLf
        If Thickness Then strData += CadCase("Thickness:".PadRight(shtLength)) + strHeader + """Thickness""" + vbCrLf
        If Backlash Then strData += CadCase("Backlash:".PadRight(shtLength)) + strHeader + """Backlash""" + vbCrLf
        ' Each flag is tested on its own, so the result holds one line per True flag, in the fixed
        ' order of the If statements. A new instance, with all thirteen flags True, yields
        ' thirteen lines.
        Return strData
    End Function
End Class
