Imports System.ComponentModel
Imports GearTrax.OrderedPropertyGrid

''' <summary>
''' Annotation choices of the internal spline.
''' Every item starts True, so a new instance annotates everything it supports.
''' </summary>
<Serializable>
<TypeConverter(GetType(PropertySorter))>
Public Class AnnotationSplineInternal
    ''' <summary>
    ''' Fifteen flags, each initialized True in one statement, back the properties with no extra
    ''' logic. With the runtime's Serializable formatters, these private field names are what gets
    ''' stored, so renaming one alters saved data. Space width and measurement between pins take the
    ''' places that tooth thickness and measurement over pins hold for the external spline, and
    ''' there is no fit class flag.
    ''' </summary>
    Private m_blnDesignation As Boolean = True, m_blnNumber_of_Teeth As Boolean = True, m_blnSpline_Pitch As Boolean = True, m_blnPressure_Angle As Boolean = True, m_blnPitch_Diameter As Boolean = True, m_blnBase_Diameter As Boolean = True, m_blnMajor_Diameter As Boolean = True, m_blnMinor_Diameter As Boolean = True, m_blnForm_Diameter As Boolean = True, m_blnSpace_Width_Effective As Boolean = True, m_blnSpace_Width_Actual As Boolean = True, m_blnPin_Diameter As Boolean = True, m_blnMeasurement_Between_Pins As Boolean = True, m_blnFillet_Radius As Boolean = True, m_blnTolerance_Class As Boolean = True
    ''' <summary>
    ''' Every property is grouped under this category with the same Description. PropertyOrder runs
    ''' from 0 to 140 in steps of ten, in the order CreateAnnotationString emits lines.
    ''' </summary>
    <Category("a Spline Internal")>
    <PropertyOrder(0)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Designation As Boolean
        Get
            Return m_blnDesignation
        End Get
        Set(value As Boolean)
            m_blnDesignation = value
        End Set
    End Property
    <Category("a Spline Internal")>
    <PropertyOrder(10)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Number_of_Teeth As Boolean
        Get
            Return m_blnNumber_of_Teeth
        End Get
        Set(value As Boolean)
            m_blnNumber_of_Teeth = value
        End Set
    End Property
    <Category("a Spline Internal")>
    <PropertyOrder(20)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Spline_Pitch As Boolean
        Get
            Return m_blnSpline_Pitch
        End Get
        Set(value As Boolean)
            m_blnSpline_Pitch = value
        End Set
    End Property
    <Category("a Spline Internal")>
    <PropertyOrder(30)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pressure_Angle As Boolean
        Get
            Return m_blnPressure_Angle
        End Get
        Set(value As Boolean)
            m_blnPressure_Angle = value
        End Set
    End Property
    <Category("a Spline Internal")>
    <PropertyOrder(40)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Diameter As Boolean
        Get
            Return m_blnPitch_Diameter
        End Get
        Set(value As Boolean)
            m_blnPitch_Diameter = value
        End Set
    End Property
    <Category("a Spline Internal")>
    <PropertyOrder(50)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Base_Diameter As Boolean
        Get
            Return m_blnBase_Diameter
        End Get
        Set(value As Boolean)
            m_blnBase_Diameter = value
        End Set
    End Property
    ''' <summary>
    ''' Major_Diameter writes a Max and a Min line, quoted as "Diameter Major Maximum" and "Diameter
    ''' Major Minimum", with the words in a different order from the label.
    ''' </summary>
    <Category("a Spline Internal")>
    <PropertyOrder(60)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Major_Diameter As Boolean
        Get
            Return m_blnMajor_Diameter
        End Get
        Set(value As Boolean)
            m_blnMajor_Diameter = value
        End Set
    End Property
    <Category("a Spline Internal")>
    <PropertyOrder(70)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Minor_Diameter As Boolean
        Get
            Return m_blnMinor_Diameter
        End Get
        Set(value As Boolean)
            m_blnMinor_Diameter = value
        End Set
    End Property
    ''' <summary>
    ''' This flag writes a single line labeled "Form Diameter:" whose quoted name is "Diameter True
    ''' Involute Form".
    ''' </summary>
    <Category("a Spline Internal")>
    <PropertyOrder(80)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Form_Diameter As Boolean
        Get
            Return m_blnForm_Diameter
        End Get
        Set(value As Boolean)
            m_blnForm_Diameter = value
        End Set
    End Property
    ''' <summary>
    ''' Effective and actual space width are separate flags, and each one writes its own Max and Min
    ''' pair.
    ''' </summary>
    <Category("a Spline Internal")>
    <PropertyOrder(90)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Space_Width_Effective As Boolean
        Get
            Return m_blnSpace_Width_Effective
        End Get
        Set(value As Boolean)
            m_blnSpace_Width_Effective = value
        End Set
    End Property
    <Category("a Spline Internal")>
    <PropertyOrder(100)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Space_Width_Actual As Boolean
        Get
            Return m_blnSpace_Width_Actual
        End Get
        Set(value As Boolean)
            m_blnSpace_Width_Actual = value
        End Set
    End Property
    <Category("a Spline Internal")>
    <PropertyOrder(110)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pin_Diameter As Boolean
        Get
            Return m_blnPin_Diameter
        End Get
        Set(value As Boolean)
            m_blnPin_Diameter = value
        End Set
    End Property
    ''' <summary>
    ''' The quoted names for this flag end in "Act Max" and "Act Min", not "Maximum" and "Minimum".
    ''' </summary>
    <Category("a Spline Internal")>
    <PropertyOrder(120)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Measurement_Between_Pins As Boolean
        Get
            Return m_blnMeasurement_Between_Pins
        End Get
        Set(value As Boolean)
            m_blnMeasurement_Between_Pins = value
        End Set
    End Property
    ''' <summary>
    ''' This flag writes one line, quoted as "Fillet Radius Minimum".
    ''' </summary>
    <Category("a Spline Internal")>
    <PropertyOrder(130)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Fillet_Radius As Boolean
        Get
            Return m_blnFillet_Radius
        End Get
        Set(value As Boolean)
            m_blnFillet_Radius = value
        End Set
    End Property
    <Category("a Spline Internal")>
    <PropertyOrder(140)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Tolerance_Class As Boolean
        Get
            Return m_blnTolerance_Class
        End Get
        Set(value As Boolean)
            m_blnTolerance_Class = value
        End Set
    End Property
    ''' <summary>
    ''' One CRLF-terminated line per enabled item: the padded label, strHeader and the quoted custom
    ''' property name the part carries. Empty when nothing is enabled.
    ''' </summary>
    Public Function CreateAnnotationString(strHeader As String) As String
        ' The string grows by concatenation from "", so with no flag set the result is "".
        Dim strData As String = ""
        ' Labels are padded to 32 characters so that strHeader lines up in one column. The longest
        ' labels, "Measurement Between Pins Max:" and "Measurement Between Pins Min:", have 29
        ' characters and gain 3 spaces. "Designation:" has 12 characters and gains 20.
        Dim shtLength As Short = 32
        ' A line is CadCase's result for the padded label, then strHeader with no separator, then
        ' the item name inside literal double quotes, then CRLF.
        If Designation Then strData += CadCase("Designation:".PadRight(shtLength)) + strHeader + """Designation""" + vbCrLf
        If Number_of_Teeth Then strData += CadCase("Number of Teeth:".PadRight(shtLength)) + strHeader + """Number of Teeth""" + vbCrLf
        If Spline_Pitch Then strData += CadCase("Spline Pitch:".PadRight(shtLength)) + strHeader + """Spline Pitch""" + vbCrLf
        If Pressure_Angle Then strData += CadCase("Pressure Angle:".PadRight(shtLength)) + strHeader + """Pressure Angle""" + vbCrLf
        If Pitch_Diameter Then strData += CadCase("Pitch Diameter:".PadRight(shtLength)) + strHeader + """Pitch Diameter""" + vbCrLf
        If Base_Diameter Then strData += CadCase("Base Diameter:".PadRight(shtLength)) + strHeader + """Base Diameter""" + vbCrLf
        ' Each two-line flag is tested twice in a row, so its Max line always directly precedes
        ' its Min line, and one False value removes both.
        If Major_Diameter Then strData += CadCase("Major Diameter Max:".PadRight(shtLength)) + strHeader + """Diameter Major Maximum""" + vbCrLf
        If Major_Diameter Then strData += CadCase("Major Diameter Min:".PadRight(shtLength)) + strHeader + """Diameter Major Minimum""" + vbCrLf
        If Minor_Diameter Then strData += CadCase("Minor Diameter Max:".PadRight(shtLength)) + strHeader + """Diameter Minor Maximum""" + vbCrLf
        If Minor_Diameter Then strData += CadCase("Minor Diameter Min:".PadRight(shtLength)) + strHeader + """Diameter Minor Minimum""" + vbCrLf
        If Form_Diameter Then strData += CadCase("Form Diameter:".PadRight(shtLength)) + strHeader + """Diameter True Involute Form""" + vbCrLf
        ' Effective space width comes before actual space width, each as a Max line followed by a
        ' Min line.
        If Space_Width_Effective Then strData += CadCase("Effective Space Width Max:".PadRight(shtLength)) + strHeader + """Space Width Effective Maximum""" + vbCrLf
        If Space_Width_Effective Then strData += CadCase("Effective Space Width Min:".PadRight(shtLength)) + strHeader + """Space Width Effective Minimum""" + vbCrLf
        If Space_Width_Actual Then strData += CadCase("Actual Space Width Max:".PadRight(shtLength)) + strHeader + """Space Width Actual Maximum""" + vbCrLf
        If Space_Width_Actual Then strData += CadCase("Actual Space Width Min:".PadRight(shtLength)) + strHeader + """Space Width Actual Minimum""" + vbCrLf
        If Pin_Diameter Then strData += CadCase("Pin Diameter:".PadRight(shtLength)) + strHeader + """Pin Diameter""" + vbCrLf
        ' The pin measurement pair follows the single Pin Diameter line.
        If Measurement_Between_Pins Then strData += CadCase("Measurement Between Pins Max:".PadRight(shtLength)) + strHeader + """Measurement Between Pins Act Max""" + vbCrLf
        If Measurement_Between_Pins Then strData += CadCase("Measurement Between Pins Min:".PadRight(shtLength)) + strHeader + """Measurement Between Pins Act Min""" + vbCrLf
        If Fillet_Radius Then strData += CadCase("Fillet Radius:".PadRight(shtLength)) + strHeader + """Fillet Radius Minimum""" + vbCrLf
        If Tolerance_Class Then strData += CadCase("Tolerance Class:".PadRight(shtLength)) + strHeader + """Tolerance Class""" + vbCrLf
        ' With all flags True the result has 20 lines from 15 flags. Major, Minor, effective
        ' width, actual width and measurement between pins each add two lines, and the other ten
        ' flags add one each.
        Return strData
    End Function
End Class
