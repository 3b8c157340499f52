Imports System.ComponentModel
Imports GearTrax.OrderedPropertyGrid
''' <summary>
''' Which bevel values go into a CAD annotation. Each flag names a custom property that
''' CadRoutines writes on the bevel part (an "mg" key holds the mating gear's value).
''' Serialization stores the private fields by name.
''' </summary>
<Serializable>
<TypeConverter(GetType(PropertySorter))>
Public Class AnnotationBevel
    ''' <summary>
    ''' Every item defaults to True, so a new instance annotates every item.
    ''' </summary>
    Private m_blnBevel_Type As Boolean = True
    ''' <summary>
    ''' Each field backs one grid property below and one row of the items table in
    ''' CreateAnnotationString. A new item needs both before it has any effect.
    ''' </summary>
    Private m_blnNumber_of_Teeth As Boolean = True
    Private m_blnMate_Number_of_Teeth As Boolean = True
    Private m_blnDiametral_Pitch As Boolean = True
    Private m_blnModular As Boolean = True
    Private m_blnPressure_Angle As Boolean = True
    Private m_blnSpiral_Angle As Boolean = True
    Private m_blnHand_of_Spiral As Boolean = True
    Private m_blnPitch_Diameter As Boolean = True
    Private m_blnPitch_Angle As Boolean = True
    Private m_blnFace_Angle As Boolean = True
    Private m_blnRoot_Angle As Boolean = True
    Private m_blnShaft_Angle As Boolean = True
    Private m_blnOuter_Cone_Distance As Boolean = True
    Private m_blnFace_Width As Boolean = True
    Private m_blnMounting_Distance As Boolean = True
    Private m_blnAddendum As Boolean = True
    Private m_blnDedendum As Boolean = True
    Private m_blnWhole_Depth As Boolean = True
    Private m_blnTooth_Thickness As Boolean = True
    Private m_blnBacklash As Boolean = True
    Private m_blnAGMA_Quality_Class As Boolean = True
    ''' <summary>
    ''' The category letter and the PropertyOrder values, rising by ten, list the items in the same
    ''' sequence as the rows of the items table. Bevel_Type is the first row, and its label and key
    ''' are both "Bevel Type".
    ''' </summary>
    <Category("a Bevel")>
    <PropertyOrder(0)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Bevel_Type As Boolean
        Get
            Return m_blnBevel_Type
        End Get
        Set(value As Boolean)
            ' A setter only stores the flag; the change shows up at the next call to
            ' CreateAnnotationString.
            m_blnBevel_Type = value
        End Set
    End Property
    ''' <summary>
    ''' When true, the "Number of Teeth" key is written with the label "Number of Teeth:".
    ''' </summary>
    <Category("a Bevel")>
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
    ''' <summary>
    ''' This row reads the "mgNumber of Teeth" key, the mating gear's count, under the label "Mate
    ''' Number of Teeth:".
    ''' </summary>
    <Category("a Bevel")>
    <PropertyOrder(20)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Mate_Number_of_Teeth As Boolean
        Get
            Return m_blnMate_Number_of_Teeth
        End Get
        Set(value As Boolean)
            m_blnMate_Number_of_Teeth = value
        End Set
    End Property
    ''' <summary>
    ''' Diametral_Pitch and Modular are independent, so with the defaults both a "Diametral Pitch"
    ''' line and a "Module" line appear.
    ''' </summary>
    <Category("a Bevel")>
    <PropertyOrder(30)>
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
    ''' Although the property is named Modular, its line uses the label "Module:" and the key
    ''' "Module".
    ''' </summary>
    <Category("a Bevel")>
    <PropertyOrder(40)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Modular As Boolean
        Get
            Return m_blnModular
        End Get
        Set(value As Boolean)
            m_blnModular = value
        End Set
    End Property
    <Category("a Bevel")>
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
    <Category("a Bevel")>
    <PropertyOrder(60)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Spiral_Angle As Boolean
        Get
            Return m_blnSpiral_Angle
        End Get
        Set(value As Boolean)
            m_blnSpiral_Angle = value
        End Set
    End Property
    ''' <summary>
    ''' Both the label and the key name the pinion. At 23 characters with its colon, "Hand of
    ''' Spiral, Pinion:" is the longest label and gets one space of padding.
    ''' </summary>
    <Category("a Bevel")>
    <PropertyOrder(70)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Hand_of_Spiral As Boolean
        Get
            Return m_blnHand_of_Spiral
        End Get
        Set(value As Boolean)
            m_blnHand_of_Spiral = value
        End Set
    End Property
    ''' <summary>
    ''' The key "Pitch Diameter" is the label without its colon, as in every row except the mate
    ''' row.
    ''' </summary>
    <Category("a Bevel")>
    <PropertyOrder(80)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Diameter As Boolean
        Get
            Return m_blnPitch_Diameter
        End Get
        Set(value As Boolean)
            m_blnPitch_Diameter = value
        End Set
    End Property
    <Category("a Bevel")>
    <PropertyOrder(90)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Angle As Boolean
        Get
            Return m_blnPitch_Angle
        End Get
        Set(value As Boolean)
            m_blnPitch_Angle = value
        End Set
    End Property
    <Category("a Bevel")>
    <PropertyOrder(100)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Face_Angle As Boolean
        Get
            Return m_blnFace_Angle
        End Get
        Set(value As Boolean)
            m_blnFace_Angle = value
        End Set
    End Property
    <Category("a Bevel")>
    <PropertyOrder(110)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Root_Angle As Boolean
        Get
            Return m_blnRoot_Angle
        End Get
        Set(value As Boolean)
            m_blnRoot_Angle = value
        End Set
    End Property
    <Category("a Bevel")>
    <PropertyOrder(120)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Shaft_Angle As Boolean
        Get
            Return m_blnShaft_Angle
        End Get
        Set(value As Boolean)
            m_blnShaft_Angle = value
        End Set
    End Property
    <Category("a Bevel")>
    <PropertyOrder(130)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Outer_Cone_Distance As Boolean
        Get
            Return m_blnOuter_Cone_Distance
        End Get
        Set(value As Boolean)
            m_blnOuter_Cone_Distance = value
        End Set
    End Property
    <Category("a Bevel")>
    <PropertyOrder(140)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Face_Width As Boolean
        Get
            Return m_blnFace_Width
        End Get
        Set(value As Boolean)
            m_blnFace_Width = value
        End Set
    End Property
    <Category("a Bevel")>
    <PropertyOrder(150)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Mounting_Distance As Boolean
        Get
            Return m_blnMounting_Distance
        End Get
        Set(value As Boolean)
            m_blnMounting_Distance = value
        End Set
    End Property
    ''' <summary>
    ''' Addendum, Dedendum and Whole_Depth are separate rows, so any of the three can be left out on
    ''' its own.
    ''' </summary>
    <Category("a Bevel")>
    <PropertyOrder(160)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Addendum As Boolean
        Get
            Return m_blnAddendum
        End Get
        Set(value As Boolean)
            m_blnAddendum = value
        End Set
    End Property
    <Category("a Bevel")>
    <PropertyOrder(170)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Dedendum As Boolean
        Get
            Return m_blnDedendum
        End Get
        Set(value As Boolean)
            m_blnDedendum = value
        End Set
    End Property
    <Category("a Bevel")>
    <PropertyOrder(180)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Whole_Depth As Boolean
        Get
            Return m_blnWhole_Depth
        End Get
        Set(value As Boolean)
            m_blnWhole_Depth = value
        End Set
    End Property
    <Category("a Bevel")>
    <PropertyOrder(190)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Tooth_Thickness As Boolean
        Get
            Return m_blnTooth_Thickness
        End Get
        Set(value As Boolean)
            m_blnTooth_Thickness = value
        End Set
    End Property
    <Category("a Bevel")>
    <PropertyOrder(200)>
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
    ''' AGMA_Quality_Class is the last row and so is always the last line of the annotation when
    ''' chosen.
    ''' </summary>
    <Category("a Bevel")>
    <PropertyOrder(210)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property AGMA_Quality_Class As Boolean
        Get
            Return m_blnAGMA_Quality_Class
        End Get
        Set(value As Boolean)
            m_blnAGMA_Quality_Class = value
        End Set
    End Property

    ''' <summary>
    ''' One line per chosen item: the label padded to 24 characters, then strHeader and the quoted
    ''' custom property name. Empty when no item is chosen.
    ''' </summary>
    Public Function CreateAnnotationString(ByVal strHeader As String) As String
        ' The result stays empty only when every flag is False.
        Dim strAnnotation As String = ""
        ' Twenty-four columns fit the longest label, 23 characters, so every header after the
        ' label starts in the same column. PadRight never cuts a longer label, so a longer new
        ' label would push its header out of line.
        Dim sPadding As Integer = 24
        ' Each row holds the flag (boxed), the label and the custom property key. The flags are
        ' read as the array is built, so the result follows the settings at the moment of the
        ' call.
        Dim items As Object(,) = {
            {m_blnBevel_Type, "Bevel Type:", "Bevel Type"},
            {m_blnNumber_of_Teeth, "Number of Teeth:", "Number of Teeth"},
            {m_blnMate_Number_of_Teeth, "Mate Number of Teeth:", "mgNumber of Teeth"},
            {m_blnDiametral_Pitch, "Diametral Pitch:", "Diametral Pitch"},
            {m_blnModular, "Module:", "Module"},
            {m_blnPressure_Angle, "Pressure Angle:", "Pressure Angle"},
            {m_blnSpiral_Angle, "Spiral Angle:", "Spiral Angle"},
            {m_blnHand_of_Spiral, "Hand of Spiral, Pinion:", "Hand of Spiral, Pinion"},
            {m_blnPitch_Diameter, "Pitch Diameter:", "Pitch Diameter"},
            {m_blnPitch_Angle, "Pitch Angle:", "Pitch Angle"},
            {m_blnFace_Angle, "Face Angle:", "Face Angle"},
            {m_blnRoot_Angle, "Root Angle:", "Root Angle"},
            {m_blnShaft_Angle, "Shaft Angle:", "Shaft Angle"},
            {m_blnOuter_Cone_Distance, "Outer Cone Distance:", "Outer Cone Distance"},
            {m_blnFace_Width, "Face Width:", "Face Width"},
            {m_blnMounting_Distance, "Mounting Distance:", "Mounting Distance"},
            {m_blnAddendum, "Addendum:", "Addendum"},
            {m_blnDedendum, "Dedendum:", "Dedendum"},
            {m_blnWhole_Depth, "Whole Depth:", "Whole Depth"},
            {m_blnTooth_Thickness, "Tooth Thickness:", "Tooth Thickness"},
            {m_blnBacklash, "Backlash:", "Backlash"},
            {m_blnAGMA_Quality_Class, "AGMA Quality Class:", "AGMA Quality Class"}}
        ' Lines are written in table order, so the order of the annotation is set by this table
        ' and not by the grid.
        For i As Integer = 0 To items.GetLength(0) - 1
            ' CBool unboxes the flag, which the table stores as Object.
            If CBool(items(i, 0)) Then
                ' Padding is applied before CadCase, so CadCase sees the label with its trailing
                ' spaces. Each """" adds one double quote on each side of the key, and every line,
                ' including the last, ends in vbCrLf. For Number_of_Teeth, the 16-character label
                ' gets 8 spaces, then strHeader, then the quoted "Number of Teeth". A Nothing
                ' strHeader adds nothing, because & treats it as empty.
                strAnnotation &= CadCase(CStr(items(i, 1)).PadRight(sPadding)) & strHeader & """" & CStr(items(i, 2)) & """" & vbCrLf
            End If
        Next
        Return strAnnotation
    End Function

End Class
