Imports System.ComponentModel
Imports GearTrax.OrderedPropertyGrid
''' <summary>
''' Which worm set values go into a CAD annotation. Each flag names a custom property that
''' CadRoutines writes on the worm and wheel parts. Serialization stores the private fields by
''' name.
''' </summary>
<Serializable>
<TypeConverter(GetType(PropertySorter))>
Public Class AnnotationWorm
    ''' <summary>
    ''' Every item defaults to True, so a new instance annotates every item.
    ''' </summary>
    Private m_blnGear_Standard As Boolean = True
    ''' <summary>
    ''' The nineteen flags below follow the same pattern as m_blnGear_Standard. That makes twenty in
    ''' all, one for each row of the table in CreateAnnotationString.
    ''' </summary>
    Private m_blnNumber_of_Teeth As Boolean = True
    Private m_blnNumber_of_Threads As Boolean = True
    Private m_blnModular As Boolean = True
    Private m_blnDiametral_Pitch As Boolean = True
    Private m_blnPressure_Angle As Boolean = True
    Private m_blnPitch_Diameter_Gear As Boolean = True
    Private m_blnPitch_Diameter_Worm As Boolean = True
    Private m_blnLead_Worm As Boolean = True
    Private m_blnLead_Worm_Angle As Boolean = True
    Private m_blnDirection_Gear As Boolean = True
    Private m_blnCenter_Distance As Boolean = True
    Private m_blnGear_Outside_Diameter As Boolean = True
    Private m_blnWorm_Outside_Diameter As Boolean = True
    Private m_blnFace_Width_Gear As Boolean = True
    Private m_blnLength_Worm As Boolean = True
    Private m_blnWhole_Depth As Boolean = True
    Private m_blnTooth_Thickness_Gear As Boolean = True
    Private m_blnTooth_Thickness_Worm As Boolean = True
    Private m_blnOver_3_Pins As Boolean = True
    ''' <summary>
    ''' Every property sits in the same grid category, with PropertyOrder values from 0 to 190 in
    ''' steps of 10, in the same order as the rows of the table in CreateAnnotationString. Adding an
    ''' item takes a field, a property with the next order value and a new table row.
    ''' </summary>
    <Category("a Worm Gear Set")>
    <PropertyOrder(0)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Gear_Standard As Boolean
        Get
            Return m_blnGear_Standard
        End Get
        Set(value As Boolean)
            ' The setters store the value with no check and no change notification. A changed flag
            ' takes effect only the next time CreateAnnotationString reads the fields.
            m_blnGear_Standard = value
        End Set
    End Property
    <Category("a Worm Gear Set")>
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
    <Category("a Worm Gear Set")>
    <PropertyOrder(20)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Number_of_Threads As Boolean
        Get
            Return m_blnNumber_of_Threads
        End Get
        Set(value As Boolean)
            m_blnNumber_of_Threads = value
        End Set
    End Property
    <Category("a Worm Gear Set")>
    <PropertyOrder(30)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Modular As Boolean
        Get
            ' Modular is the one property whose name differs from its output: its table row prints
            ' the label "Module:" and the quoted name "Module".
            Return m_blnModular
        End Get
        Set(value As Boolean)
            m_blnModular = value
        End Set
    End Property
    <Category("a Worm Gear Set")>
    <PropertyOrder(40)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Diametral_Pitch As Boolean
        Get
            Return m_blnDiametral_Pitch
        End Get
        Set(value As Boolean)
            ' Diametral pitch and module are separate flags, both True by default, so a new
            ' instance emits both lines.
            m_blnDiametral_Pitch = value
        End Set
    End Property
    <Category("a Worm Gear Set")>
    <PropertyOrder(50)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pressure_Angle As Boolean
        Get
            Return m_blnPressure_Angle
        End Get
        Set(value As Boolean)
            m_blnPressure_Angle = value
        End Set
    End Property
    <Category("a Worm Gear Set")>
    <PropertyOrder(60)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Diameter_Gear As Boolean
        Get
            Return m_blnPitch_Diameter_Gear
        End Get
        Set(value As Boolean)
            m_blnPitch_Diameter_Gear = value
        End Set
    End Property
    <Category("a Worm Gear Set")>
    <PropertyOrder(70)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Diameter_Worm As Boolean
        Get
            Return m_blnPitch_Diameter_Worm
        End Get
        Set(value As Boolean)
            m_blnPitch_Diameter_Worm = value
        End Set
    End Property
    <Category("a Worm Gear Set")>
    <PropertyOrder(80)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Lead_Worm As Boolean
        Get
            Return m_blnLead_Worm
        End Get
        Set(value As Boolean)
            m_blnLead_Worm = value
        End Set
    End Property
    <Category("a Worm Gear Set")>
    <PropertyOrder(90)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Lead_Worm_Angle As Boolean
        Get
            Return m_blnLead_Worm_Angle
        End Get
        Set(value As Boolean)
            m_blnLead_Worm_Angle = value
        End Set
    End Property
    <Category("a Worm Gear Set")>
    <PropertyOrder(100)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Direction_Gear As Boolean
        Get
            Return m_blnDirection_Gear
        End Get
        Set(value As Boolean)
            m_blnDirection_Gear = value
        End Set
    End Property
    <Category("a Worm Gear Set")>
    <PropertyOrder(110)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Center_Distance As Boolean
        Get
            Return m_blnCenter_Distance
        End Get
        Set(value As Boolean)
            m_blnCenter_Distance = value
        End Set
    End Property
    <Category("a Worm Gear Set")>
    <PropertyOrder(120)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Gear_Outside_Diameter As Boolean
        Get
            Return m_blnGear_Outside_Diameter
        End Get
        Set(value As Boolean)
            m_blnGear_Outside_Diameter = value
        End Set
    End Property
    <Category("a Worm Gear Set")>
    <PropertyOrder(130)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Worm_Outside_Diameter As Boolean
        Get
            Return m_blnWorm_Outside_Diameter
        End Get
        Set(value As Boolean)
            m_blnWorm_Outside_Diameter = value
        End Set
    End Property
    <Category("a Worm Gear Set")>
    <PropertyOrder(140)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Face_Width_Gear As Boolean
        Get
            Return m_blnFace_Width_Gear
        End Get
        Set(value As Boolean)
            m_blnFace_Width_Gear = value
        End Set
    End Property
    <Category("a Worm Gear Set")>
    <PropertyOrder(150)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Length_Worm As Boolean
        Get
            Return m_blnLength_Worm
        End Get
        Set(value As Boolean)
            m_blnLength_Worm = value
        End Set
    End Property
    <Category("a Worm Gear Set")>
    <PropertyOrder(160)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Whole_Depth As Boolean
        Get
            Return m_blnWhole_Depth
        End Get
        Set(value As Boolean)
            m_blnWhole_Depth = value
        End Set
    End Property
    <Category("a Worm Gear Set")>
    <PropertyOrder(170)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Tooth_Thickness_Gear As Boolean
        Get
            Return m_blnTooth_Thickness_Gear
        End Get
        Set(value As Boolean)
            m_blnTooth_Thickness_Gear = value
        End Set
    End Property
    <Category("a Worm Gear Set")>
    <PropertyOrder(180)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Tooth_Thickness_Worm As Boolean
        Get
            Return m_blnTooth_Thickness_Worm
        End Get
        Set(value As Boolean)
            m_blnTooth_Thickness_Worm = value
        End Set
    End Property
    <Category("a Worm Gear Set")>
    <PropertyOrder(190)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Over_3_Pins As Boolean
        Get
            Return m_blnOver_3_Pins
        End Get
        Set(value As Boolean)
            m_blnOver_3_Pins = value
        End Set
    End Property

    ''' <summary>
    ''' One line per chosen item: the label padded to 24 characters, then strHeader and the quoted
    ''' custom property name. Empty when no item is chosen.
    ''' </summary>
    Public Function CreateAnnotationString(ByVal strHeader As String) As String
        ' The result grows by concatenation, one line per set flag, so with every flag set it
        ' holds twenty lines.
        Dim strAnnotation As String = ""
        ' The longest labels, "Gear Outside Diameter:" and "Worm Outside Diameter:", are 22
        ' characters. Padding to 24 therefore leaves at least two spaces and lines up every header
        ' in one column. For example, "Module:" has 7 characters and gets 17 spaces.
        Dim sPadding As Integer = 24
        ' Each row holds the flag, the display label ending in a colon, and the name that goes
        ' between quotes. The Booleans are boxed into the Object array when this line runs, so the
        ' table shows the fields as they are at call time. The row order sets the line order of
        ' the result.
        Dim items As Object(,) = {
            {m_blnGear_Standard, "Gear Standard:", "Gear Standard"},
            {m_blnNumber_of_Teeth, "Number of Teeth:", "Number of Teeth"},
            {m_blnNumber_of_Threads, "Number of Threads:", "Number of Threads"},
            {m_blnModular, "Module:", "Module"},
            {m_blnDiametral_Pitch, "Diametral Pitch:", "Diametral Pitch"},
            {m_blnPressure_Angle, "Pressure Angle:", "Pressure Angle"},
            {m_blnPitch_Diameter_Gear, "Pitch Diameter Gear:", "Pitch Diameter Gear"},
            {m_blnPitch_Diameter_Worm, "Pitch Diameter Worm:", "Pitch Diameter Worm"},
            {m_blnLead_Worm, "Lead Worm:", "Lead Worm"},
            {m_blnLead_Worm_Angle, "Lead Worm Angle:", "Lead Worm Angle"},
            {m_blnDirection_Gear, "Direction Gear:", "Direction Gear"},
            {m_blnCenter_Distance, "Center Distance:", "Center Distance"},
            {m_blnGear_Outside_Diameter, "Gear Outside Diameter:", "Gear Outside Diameter"},
            {m_blnWorm_Outside_Diameter, "Worm Outside Diameter:", "Worm Outside Diameter"},
            {m_blnFace_Width_Gear, "Face Width Gear:", "Face Width Gear"},
            {m_blnLength_Worm, "Length Worm:", "Length Worm"},
            {m_blnWhole_Depth, "Whole Depth:", "Whole Depth"},
            {m_blnTooth_Thickness_Gear, "Tooth Thickness Gear:", "Tooth Thickness Gear"},
            {m_blnTooth_Thickness_Worm, "Tooth Thickness Worm:", "Tooth Thickness Worm"},
            {m_blnOver_3_Pins, "Over 3 Pins:", "Over 3 Pins"}}
        ' GetLength(0) is the row count, so rows can be added or removed without touching the loop
        ' bounds.
        For i As Integer = 0 To items.GetLength(0) - 1
            ' CBool turns the boxed flag in column 0 back into a Boolean for the test.
            If CBool(items(i, 0)) Then
                ' Only the padded label passes through CadCase; strHeader and the quoted name are
                ' appended unchanged. """" is a single quote character. With header H, the Module
                ' row gives CadCase of "Module:" plus 17 spaces, then H"Module", then CR LF.
                strAnnotation &= CadCase(CStr(items(i, 1)).PadRight(sPadding)) & strHeader & """" & CStr(items(i, 2)) & """" & vbCrLf
            End If
        Next
        ' Every line ends in vbCrLf, including the last, so a non-empty result always ends with CR
        ' LF.
        Return strAnnotation
    End Function

End Class
