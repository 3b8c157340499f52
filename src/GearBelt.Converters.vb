' Defines a TeethToPattern enum on GearBelt, a string converter that limits a belt-width property
' to a fixed dropdown of widths, and a serializable set of annotation flags. The converter reads
' the Belt_Pitch of the shared DefaultGTX.objGearBelt01 each time its values are requested, so the
' choices follow whatever pitch that object holds at that moment. AnnotationGearBelt holds four
' Boolean switches exposed to a property grid. CreateAnnotationString reads those switches to
' build a multi-line text block with one aligned, labeled line for each enabled item.
Partial Public Class GearBelt
    Inherits HubBore
    ''' <summary>
    ''' Members take the default underlying values 0, 1 and 2 in declaration order, so inserting or
    ''' reordering members changes their numeric values.
    ''' </summary>
    Public Enum TeethToPattern
        Maximum
        First_10
        None
    End Enum

End Class

''' <summary>
''' A property grid uses this converter to show a dropdown of belt widths; the exclusive flag below
''' limits input to that list.
''' </summary>
Public Class BeltWidthClass
    Inherits System.ComponentModel.StringConverter
    ''' <summary>
    ''' Returning True tells the grid that a standard-value list exists, which turns the property
    ''' editor into a dropdown.
    ''' </summary>
    Public Overrides Function GetStandardValuesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The context argument is ignored and the list is rebuilt on every call, so a pitch change
    ''' shows new choices the next time the list is requested.
    ''' </summary>
    Public Overrides Function GetStandardValues(context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        ' If the pitch matches no Case, lst is still Nothing when it reaches the collection
        ' constructor.
        Dim lst() As String = Nothing

        ' Keys off the shared object's pitch rather than the instance being edited through
        ' context.
        Select Case DefaultGTX.objGearBelt01.Belt_Pitch
            ' ReDim sets the upper bound, not the count: ReDim lst(4) makes five slots, indices 0
            ' to 4, and each slot is filled below.
            Case BeltPitch.MXL_Pitch_0_080in
                ReDim lst(4)
                lst(0) = "0.125in Belt Width"
                lst(1) = "0.188in Belt Width"
                lst(2) = "0.250in Belt Width"
                lst(3) = "0.313in Belt Width"
                lst(4) = "0.375in Belt Width"
            Case BeltPitch.XXL_Pitch_0_0816in
                ReDim lst(3)
                lst(0) = "0.125in Belt Width"
                lst(1) = "0.188in Belt Width"
                lst(2) = "0.250in Belt Width"
                lst(3) = "0.625in Belt Width"
            Case BeltPitch.XL_Pitch_0_200in
                ' XL pitch gets two entries: ReDim lst(1) gives indices 0 and 1, holding "0.250in
                ' Belt Width" and "0.375in Belt Width".
                ReDim lst(1)
                lst(0) = "0.250in Belt Width"
                lst(1) = "0.375in Belt Width"
            Case BeltPitch.L_Pitch_0_375in
                ReDim lst(2)
                lst(0) = "0.500in Belt Width"
                lst(1) = "0.750in Belt Width"
                lst(2) = "1.000in Belt Width"
            Case BeltPitch.H_Pitch_0_500in
                ReDim lst(4)
                lst(0) = "0.750in Belt Width"
                lst(1) = "1.000in Belt Width"
                lst(2) = "1.500in Belt Width"
                lst(3) = "2.000in Belt Width"
                lst(4) = "3.000in Belt Width"
            Case BeltPitch.XH_Pitch_0_875in
                ReDim lst(2)
                lst(0) = "2.000in Belt Width"
                lst(1) = "3.000in Belt Width"
                lst(2) = "4.000in Belt Width"
            Case BeltPitch.HTS_8mm
                ReDim lst(3)
                lst(0) = "20mm Belt Width"
                lst(1) = "30mm Belt Width"
                lst(2) = "50mm Belt Width"
                lst(3) = "85mm Belt Width"
            Case BeltPitch.HTS_14mm
                ReDim lst(4)
                lst(0) = "40mm Belt Width"
                lst(1) = "55mm Belt Width"
                lst(2) = "85mm Belt Width"
                lst(3) = "115mm Belt Width"
                lst(4) = "170mm Belt Width"
            Case BeltPitch.HTD_3mm
                ReDim lst(1)
                lst(0) = "9mm Belt Width"
                lst(1) = "15mm Belt Width"
            Case BeltPitch.HTD_5mm
                ReDim lst(2)
                lst(0) = "9mm Belt Width"
                lst(1) = "15mm Belt Width"
                lst(2) = "25mm Belt Width"
            Case BeltPitch.HTD_8mm
                ReDim lst(3)
                lst(0) = "20mm Belt Width"
                lst(1) = "30mm Belt Width"
                lst(2) = "50mm Belt Width"
                lst(3) = "85mm Belt Width"
            ' SE and N forms of the same pitch share one list, so both offer identical widths.
            Case BeltPitch.T_2_5_Form_SE_DIN_7721, BeltPitch.T_2_5_Form_N_DIN_7721
                ReDim lst(2)
                lst(0) = "4mm Belt Width"
                lst(1) = "6mm Belt Width"
                lst(2) = "10mm Belt Width"
            Case BeltPitch.T_5_Form_SE_DIN_7721, BeltPitch.T_5_Form_N_DIN_7721
                ReDim lst(3)
                lst(0) = "6mm Belt Width"
                lst(1) = "10mm Belt Width"
                lst(2) = "16mm Belt Width"
                lst(3) = "25mm Belt Width"
            Case BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721
                ReDim lst(3)
                lst(0) = "16mm Belt Width"
                lst(1) = "25mm Belt Width"
                lst(2) = "32mm Belt Width"
                lst(3) = "50mm Belt Width"
            Case BeltPitch.T_20_Form_SE_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                ReDim lst(3)
                lst(0) = "32mm Belt Width"
                lst(1) = "50mm Belt Width"
                lst(2) = "75mm Belt Width"
                lst(3) = "100mm Belt Width"
            Case BeltPitch.Gates_PowerGrip_GT_2mm
                ReDim lst(2)
                lst(0) = "4mm Belt Width"
                lst(1) = "6mm Belt Width"
                lst(2) = "9mm Belt Width"
            Case BeltPitch.Gates_PowerGrip_GT_3mm
                ReDim lst(2)
                lst(0) = "6mm Belt Width"
                lst(1) = "9mm Belt Width"
                lst(2) = "15mm Belt Width"
            Case BeltPitch.Gates_PowerGrip_GT_5mm
                ReDim lst(2)
                lst(0) = "9mm Belt Width"
                lst(1) = "15mm Belt Width"
                lst(2) = "25mm Belt Width"
            Case BeltPitch.Gates_PowerGrip_GT_8mm
                ReDim lst(3)
                lst(0) = "20mm Belt Width"
                lst(1) = "30mm Belt Width"
                lst(2) = "50mm Belt Width"
                lst(3) = "85mm Belt Width"
            Case BeltPitch.Gates_PowerGrip_GT_14mm
                ReDim lst(4)
                lst(0) = "40mm Belt Width"
                lst(1) = "55mm Belt Width"
                lst(2) = "85mm Belt Width"
                lst(3) = "115mm Belt Width"
                lst(4) = "170mm Belt Width"
            Case BeltPitch.Gates_PowerGrip_GT_20mm
                ReDim lst(4)
                lst(0) = "115mm Belt Width"
                lst(1) = "170mm Belt Width"
                lst(2) = "230mm Belt Width"
                lst(3) = "290mm Belt Width"
                lst(4) = "240mm Belt Width"
            Case BeltPitch.Gates_PolyChain_GT_8mm
                ReDim lst(3)
                lst(0) = "12mm Belt Width"
                lst(1) = "21mm Belt Width"
                lst(2) = "36mm Belt Width"
                lst(3) = "62mm Belt Width"
            Case BeltPitch.Gates_PolyChain_GT_14mm
                ReDim lst(4)
                lst(0) = "20mm Belt Width"
                lst(1) = "37mm Belt Width"
                lst(2) = "68mm Belt Width"
                lst(3) = "90mm Belt Width"
                lst(4) = "125mm Belt Width"

        End Select

        ' Entries appear in the dropdown in array order, so the order of the assignments above is
        ' the order the user sees.
        Return New System.ComponentModel.TypeConverter.StandardValuesCollection(lst)
    End Function


    ''' <summary>
    ''' True makes the list exclusive: the user can only pick a listed width and cannot type a free
    ''' value.
    ''' </summary>
    Public Overrides Function GetStandardValuesExclusive(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

End Class

''' <summary>
''' Holds the switches that pick which belt items CreateAnnotationString writes; the attribute lets
''' the private fields be serialized.
''' </summary>
<Serializable()>
Public Class AnnotationGearBelt
    ''' <summary>
    ''' Number of teeth and belt pitch start enabled.
    ''' </summary>
    Private m_blnNumberofTeeth As Boolean = True
    Private m_blnBeltPitch As Boolean = True
    ''' <summary>
    ''' Belt width and pitch diameter have no initializer, so they start as False.
    ''' </summary>
    Private m_blnBeltWidth As Boolean
    Private m_blnPitchDiameter As Boolean
    Private m_blnAlpha As Boolean = True
    Private m_blnBeta As Boolean = True
    Private m_blnGamma As Boolean = True
    Private m_blnDelta As Boolean = True
    Private m_blnEpsilon As Boolean = True
    Private m_blnZeta As Boolean = True
    Private m_blnEta As Boolean = True
    Private m_blnTheta As Boolean = True
    ''' <summary>
    ''' The shared Category groups the four switches under one heading in the property grid, and
    ''' Description supplies its help text.
    ''' </summary>
    <System.ComponentModel.Category("Annotation Selector"),
    System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Number_of_Teeth() As Boolean
        Get
            Return m_blnNumberofTeeth
        End Get
        Set(value As Boolean)
            m_blnNumberofTeeth = value
        End Set
    End Property

    <System.ComponentModel.Category("Annotation Selector"),
    System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Belt_Pitch() As Boolean
        Get
            Return m_blnBeltPitch
        End Get
        Set(value As Boolean)
            m_blnBeltPitch = value
        End Set
    End Property

    <System.ComponentModel.Category("Annotation Selector"),
    System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Belt_Width() As Boolean
        Get
            Return m_blnBeltWidth
        End Get
        Set(value As Boolean)
            m_blnBeltWidth = value
        End Set
    End Property
    <System.ComponentModel.Category("Annotation Selector"),
   System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Diameter() As Boolean
        Get
            Return m_blnPitchDiameter
        End Get
        Set(value As Boolean)
            m_blnPitchDiameter = value
        End Set
    End Property

    ''' <summary>
    ''' Appends one line per enabled switch in a fixed order: pitch, width, teeth, then pitch
    ''' diameter. Each line is a padded label passed through Default1.CadCase, then strHeader, then
    ''' the item name in double quotes, then a newline. With the defaults, only the pitch and teeth
    ''' lines appear.
    ''' </summary>
    Public Function CreateAnnotationString(ByVal strHeader As String) As String
        Dim retVal As String = ""
        ' 20 is wider than the longest label: "Number of Teeth:" has 16 characters and "Belt
        ' Pitch:" has 11, which gets 9 spaces, so all values start in the same column. PadRight
        ' only adds padding and never cuts a label short.
        Dim shtLength As Int16 = 20

        ' The tripled quotes put literal double quotes around the item name in the output.
        If Belt_Pitch Then retVal = retVal & Default1.CadCase("Belt Pitch:".PadRight(shtLength)) & strHeader & """Belt Pitch""" & vbNewLine
        If Belt_Width Then retVal = retVal & Default1.CadCase("Belt Width:".PadRight(shtLength)) & strHeader & """Belt Width""" & vbNewLine
        If Number_of_Teeth Then retVal = retVal & Default1.CadCase("Number of Teeth:".PadRight(shtLength)) & strHeader & """Number of Teeth""" & vbNewLine
        If Pitch_Diameter Then retVal = retVal & Default1.CadCase("Pitch Diameter:".PadRight(shtLength)) & strHeader & """Pitch Diameter""" & vbNewLine

        ' Returns "" when all four switches are False; otherwise the text ends with a newline.
        Return retVal

    End Function

End Class
