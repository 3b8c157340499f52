' Holds Boolean switches, all on by default, that pick which cycloidal-drive values go into a CAD
' annotation. Each property appears in a property grid under one category, with its place set by
' PropertyOrder and applied through PropertySorter. CreateAnnotationString reads the switches and
' builds one text line per enabled item. Its output order is fixed in that method, so it does not
' follow the grid order. The class is marked serializable, so the switch fields are part of its
' serialized state.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports GearTrax.OrderedPropertyGrid
<Serializable>
<TypeConverter(GetType(PropertySorter))>
Public Class AnnotationCycloidal
    ''' <summary>
    ''' Each flag starts True, so a new instance annotates every item until the user clears some.
    ''' </summary>
    Private m_blnTangency As Boolean = True, m_blnNumberOfLobes As Boolean = True, m_blnRatio As Boolean = True
    Private m_blnEccentricRadius As Boolean = True, m_blnPinDiameter As Boolean = True, m_blnPitchDiameter As Boolean = True, m_blnThickness As Boolean = True, m_blnr1 As Boolean = True, m_blnr2 As Boolean = True
    Dim m_blnStream(10) As Boolean
    ''' <summary>
    ''' Order 0 puts Tangency first in the grid, yet CreateAnnotationString writes it last.
    ''' </summary>
    <Category("a Cycloidal")>
    <PropertyOrder(0)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Tangency As Boolean
        Get
            Return m_blnTangency
        End Get
        Set(value As Boolean)
            m_blnTangency = value
        End Set
    End Property
    <Category("a Cycloidal")>
    <PropertyOrder(10)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Number_of_Lobes As Boolean
        Get
            Return m_blnNumberOfLobes
        End Get
        Set(value As Boolean)
            m_blnNumberOfLobes = value
        End Set
    End Property
    <Category("a Cycloidal")>
    <PropertyOrder(12)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Ratio As Boolean
        Get
            Return m_blnRatio
        End Get
        Set(value As Boolean)
            m_blnRatio = value
        End Set
    End Property
    <Category("a Cycloidal")>
    <PropertyOrder(20)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Eccentric_Radius As Boolean
        Get
            Return m_blnEccentricRadius
        End Get
        Set(value As Boolean)
            m_blnEccentricRadius = value
        End Set
    End Property
    <Category("a Cycloidal")>
    <PropertyOrder(22)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pin_Diameter As Boolean
        Get
            Return m_blnPinDiameter
        End Get
        Set(value As Boolean)
            m_blnPinDiameter = value
        End Set
    End Property
    <Category("a Cycloidal")>
    <PropertyOrder(23)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Diameter As Boolean
        Get
            Return m_blnPitchDiameter
        End Get
        Set(value As Boolean)
            m_blnPitchDiameter = value
        End Set
    End Property
    <Category("a Cycloidal")>
    <PropertyOrder(27)>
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
    ''' Order 21 puts r1 in the grid between Eccentric_Radius (20) and Pin_Diameter (22), not next
    ''' to r2 (24).
    ''' </summary>
    <Category("a Cycloidal")>
    <PropertyOrder(21)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property r1 As Boolean
        Get
            Return m_blnr1
        End Get
        Set(value As Boolean)
            m_blnr1 = value
        End Set
    End Property
    <Category("a Cycloidal")>
    <PropertyOrder(24)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property r2 As Boolean
        Get
            Return m_blnr2
        End Get
        Set(value As Boolean)
            m_blnr2 = value
        End Set
    End Property
    ''' <summary>
    ''' Builds one line per enabled item: the label padded to a fixed width and passed through
    ''' CadCase, then strHeader, then the item name in double quotes, then CRLF. Each line passes
    ''' strHeader through unchanged, so callers supply whatever prefix belongs between the label and
    ''' the quoted name.
    ''' </summary>
    Public Function CreateAnnotationString(strHeader As String) As String
        Dim strData As String = ""
        ' Labels are padded to 25 characters. For example, "Lobes:" has 6 characters and gets 19
        ' trailing spaces, so the header text lines up across lines. A label longer than 25
        ' characters would not be cut.
        Dim shtLength As Short = 25
        If Eccentric_Radius Then strData += CadCase("Eccentric Radius:".PadRight(shtLength)) + strHeader + """Eccentric Radius""" + vbCrLf
        If Number_of_Lobes Then strData += CadCase("Lobes:".PadRight(shtLength)) + strHeader + """Lobes""" + vbCrLf
        If Pin_Diameter Then strData += CadCase("Pin Diameter:".PadRight(shtLength)) + strHeader + """Pin Diameter""" + vbCrLf
        If Pitch_Diameter Then strData += CadCase("Pitch Diameter:".PadRight(shtLength)) + strHeader + """Pitch Diameter""" + vbCrLf
        If r1 Then strData += CadCase("r1:".PadRight(shtLength)) + strHeader + """r1""" + vbCrLf
        If r2 Then strData += CadCase("r2:".PadRight(shtLength)) + strHeader + """r2""" + vbCrLf
        If Thickness Then strData += CadCase("Thickness:".PadRight(shtLength)) + strHeader + """Thickness""" + vbCrLf
        ' Tangency comes last here regardless of its first place in the grid.
        If Tangency Then strData += CadCase("Tangency:".PadRight(shtLength)) + strHeader + """Tangency""" + vbCrLf
        ' If every switch is off, the result is an empty string. Otherwise it ends with a CRLF
        ' after the last line.
        Return strData
    End Function
End Class
