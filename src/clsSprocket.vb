' Builds the outline of one tooth gap of a sprocket as a list of arcs, and holds the flags that
' choose which sprocket values go into a CAD annotation. The profile is computed from the
' sprocket's roller diameter, tooth count, root diameter and outside diameter. The arcs are laid
' out symmetric about the positive X axis, with the gap bottom on that axis. AnnotationSprocket
' stands apart from that geometry: its Boolean properties, shown in an ordered property grid,
' decide which labelled lines CreateAnnotationString emits.
Imports GearTrax.Default1
Imports System.Math
Imports System.ComponentModel
Partial Public Class Sprocket
    Inherits HubBore

#Region " Member Variables "
#End Region

#Region " Public Enumerations "
    ''' <summary>
    ''' Values are explicit, so a value converted to Integer yields exactly these numbers, and
    ''' renumbering changes any Integer stored from them.
    ''' </summary>
    Public Enum Series
        Standard_Series = 0
        Heavy_Series = 1
    End Enum
    ''' <summary>
    ''' Explicit values 0 to 2, like the other enumerations here.
    ''' </summary>
    Public Enum TeethToPattern
        Maximum = 0
        First_10 = 1
        None = 2
    End Enum
    ''' <summary>
    ''' Numbered from 0 to 83 without gaps, one entry per chain size. New entries can be appended
    ''' without disturbing existing numbers.
    ''' </summary>
    Public Enum ChainNumber
        Special_geometry_ASA = 0
        ANSI_25__ISO_04C_Chain = 1
        ANSI_35__ISO_06C_Chain = 2
        ANSI_41__ISO_085_Chain = 3
        ANSI_40__ISO_08A_Chain = 4
        ANSI_40__ISO_08A_Chain_0_110 = 5
        ANSI_40__ISO_08A_Chain_0_084 = 6
        ANSI_50__ISO_10A_Chain = 7
        ANSI_60__ISO_12A_Chain = 8
        ANSI_80__ISO_16A_Chain = 9
        ANSI_100__ISO_20A = 10
        ANSI_120__ISO_24AChain = 11
        ANSI_140__ISO_28A_Chain = 12
        ANSI_160__ISO_32A_Chain = 13
        ANSI_180_Chain = 14
        ANSI_200__ISO_40A_Chain = 15
        ANSI_240__ISO_48A_Chain = 16
        ANSI_2040_C2040_Double_Pitch_Chain = 17
        ANSI_2042_C2042_Double_Pitch_Chain = 18
        ANSI_2050_C2050_Double_Pitch_Chain = 19
        ANSI_2052_C2052_Double_Pitch_Chain = 20
        ANSI_2060_C2060_Double_Pitch_Chain = 21
        ANSI_2062_C2062_Double_Pitch_Chain = 22
        ANSI_2080_C2080_Double_Pitch_Chain = 23
        ANSI_2082_C2082_Double_Pitch_Chain = 24
        ANSI_2100_C2100_Double_Pitch_Chain = 25
        ANSI_2102_C2102_Double_Pitch_Chain = 26
        ANSI_2120_C2120_Double_Pitch_Chain = 27
        ANSI_2122_C2122_Double_Pitch_Chain = 28
        ASME_B29_2M_2007_Silent_Chain_0_1875_Pitch = 29
        ASME_B29_2M_2007_Silent_Chain_0_375_Pitch = 30
        ASME_B29_2M_2007_Silent_Chain_0_500_Pitch = 31
        ASME_B29_2M_2007_Silent_Chain_0_625_Pitch = 32
        ASME_B29_2M_2007_Silent_Chain_0_750_Pitch = 33
        ASME_B29_2M_2007_Silent_Chain_1_000_Pitch = 34
        ASME_B29_2M_2007_Silent_Chain_1_500_Pitch = 35
        ASME_B29_2M_2007_Silent_Chain_2_000_Pitch = 36
        ASME_B29_2M_2007_Silent_Chain_4_76mm_Pitch = 37
        ASME_B29_2M_2007_Silent_Chain_9_52mm_Pitch = 38
        ASME_B29_2M_2007_Silent_Chain_12_70mm_Pitch = 39
        ASME_B29_2M_2007_Silent_Chain_15_88mm_Pitch = 40
        ASME_B29_2M_2007_Silent_Chain_19_05mm_Pitch = 41
        ASME_B29_2M_2007_Silent_Chain_25_40mm_Pitch = 42
        ASME_B29_2M_2007_Silent_Chain_38_10mm_Pitch = 43
        ASME_B29_2M_2007_Silent_Chain_50_80mm_Pitch = 44
        DIN_03_8187_1 = 45
        DIN_04_8187_1 = 46
        DIN_05B_1_8187_1 = 47
        DIN_06B_1_8187_1 = 48
        DIN_081_8187_1 = 49
        DIN_082_8187_1 = 50
        DIN_083_8187_1 = 51
        DIN_084_8187_1 = 52
        DIN_085_8187_1 = 53
        DIN_08B_1_8187_1 = 54
        DIN_10B_1_8187_1 = 55
        DIN_12B_1_8187_1 = 56
        DIN_16B_1_8187_1 = 57
        DIN_20B_1_8187_1 = 58
        DIN_24B_1_8187_1 = 59
        DIN_28B_1_8187_1 = 60
        DIN_32B_1_8187_1 = 61
        DIN_40B_1_8187_1 = 62
        DIN_48B_1_8187_1 = 63
        DIN_56B_1_8187_1 = 64
        DIN_64B_1_8187_1 = 65
        DIN_72B_1_8187_1 = 66
        ASME_B29_10M_1997_No_2010 = 67
        ASME_B29_10M_1997_No_2512 = 68
        ASME_B29_10M_1997_No_2814 = 69
        ASME_B29_10M_1997_No_3315 = 70
        ASME_B29_10M_1997_No_3618 = 71
        ASME_B29_10M_1997_No_4020 = 72
        ASME_B29_10M_1997_No_4824 = 73
        ASME_B29_10M_1997_No_5628 = 74
        ASME_B29_15M_1997_No_2915_10 = 75
        ASME_B29_15M_1997_No_2915_20 = 76
        ASME_B29_15M_1997_No_2915_30 = 77
        ASME_B29_15M_1997_No_2915_40 = 78
        ASME_B29_15M_1997_No_2915_50 = 79
        ASME_B29_15M_1997_No_2915_60 = 80
        ASME_B29_15M_1997_No_2915_70 = 81
        ASME_B29_15M_1997_No_2915_80 = 82
        ASME_B29_15M_1997_No_2915_90 = 83
    End Enum

#End Region

    ''' <summary>
    ''' Every read builds a fresh collection from the current sprocket dimensions. It holds three
    ''' arcs forming flank, seating curve and mirrored flank, plus a closing arc about the origin
    ''' unless blnForDXF is True. Each arc gets its first restraint set to Fixed. Row index 0 of
    ''' dblPoints is unused. Column 1 holds X, the radial direction, and column 2 holds Y.
    ''' </summary>
    Public Property colDINToothEntities(ByVal blnForDXF As Boolean) As Collection
        Get

            Dim objLine As New LineCI
            Dim objArc As New ArcByCSECI

            Dim colEntities As New Collection
            Dim dblPoints(5, 2) As Double
            Dim dblBeta As Double
            Dim sngDRd As Single
            Dim sngRhoF As Single
            Dim sngZinz As Single
            Dim sngAlfaOt As Single
            Dim sngYkOt As Single
            Dim sngXkOt As Single
            Dim sngERd As Single
            Dim sngROt As Single
            Dim sngAlfaF As Single
            Dim sngSprocketLimit As Single


            Dim dblRaiusToGap As Double
            ' The flanks are ended on a circle 0.02 inch outside the outside diameter, so the gap
            ' outline reaches past the tooth tips.
            dblRaiusToGap = Me.OD / 2 + 0.02 * Inch


            ' Seating radius is 0.505 times the roller diameter, slightly larger than the roller
            ' radius. For a roller diameter of 0.4 it is 0.202.
            sngDRd = 0.505 * Me.dblRollerDiameter
            ' Flank radius grows with tooth count. With 20 teeth and a roller diameter of 0.4 it
            ' is 0.12 × 0.4 × 22 = 1.056.
            sngRhoF = 0.12 * Me.dblRollerDiameter * (Me.intNumberofTeeth + 2)
            ' Seating angle in degrees; VB's / divides in floating point. With 20 teeth it is 140
            ' − 4.5 = 135.5°, so sngAlfaF is half of that, 67.75°, converted to radians.
            sngZinz = 140 - 90 / Me.intNumberofTeeth
            sngAlfaF = sngZinz / 2 * (Pi / 180)


            ' Point 4 is the flank arc centre. It lies on the ray from the seating centre (point
            ' 1) at angle sngAlfaF back toward the origin and up into +Y, at distance sngDRd +
            ' sngRhoF. Points 1, 3 and 4 are therefore collinear.
            dblPoints(4, 2) = (sngDRd + sngRhoF) * Sin(sngAlfaF)
            dblPoints(4, 1) = dblSprocketRootDiameter / 2 + sngDRd - (sngDRd + sngRhoF) * Cos(sngAlfaF)
            dblBeta = dblPoints(4, 1)
            ' sngROt is the distance of the flank centre from the origin. That distance, the flank
            ' radius and the gap-circle radius are the three sides passed to
            ' Formulas.ObliqueTriangleSolveA, whose result is used below as an angle offset.
            sngROt = Sqrt(dblPoints(4, 2) ^ 2 + dblPoints(4, 1) ^ 2)
            sngERd = Formulas.ObliqueTriangleSolveA(sngRhoF, dblRaiusToGap, sngROt)

            ' The polar angle of the flank centre minus that offset gives sngXkOt. Point 5 is then
            ' placed on the gap circle at that angle, marking where the flank arc ends.
            sngXkOt = CSng(Atan(dblPoints(4, 2) / dblPoints(4, 1))) - sngERd
            sngYkOt = Sin(sngXkOt) * dblRaiusToGap
            sngSprocketLimit = Cos(sngXkOt) * dblRaiusToGap
            sngAlfaOt = 140 - 90 / Me.intNumberofTeeth


            ' Point 1 is the seating arc centre, on the X axis one seating radius above the root
            ' circle. The seating arc therefore touches the root circle at point 2.
            dblPoints(1, 2) = 0
            dblPoints(1, 1) = dblSprocketRootDiameter / 2 + sngDRd

            dblPoints(2, 2) = 0
            dblPoints(2, 1) = dblSprocketRootDiameter / 2

            ' Point 3 is one seating radius from point 1 along the same ray as point 4. It
            ' therefore lies on both the seating arc and the flank arc, which meet tangentially
            ' there.
            dblPoints(3, 2) = sngDRd * Sin(sngAlfaF)
            dblPoints(3, 1) = dblSprocketRootDiameter / 2 + sngDRd - sngDRd * Cos(sngAlfaF)
            dblPoints(5, 2) = sngYkOt
            dblPoints(5, 1) = sngSprocketLimit


            ' Upper flank runs from point 5 down to point 3 around the flank centre; Direction −1
            ' sweeps opposite to the seating arc.
            objArc = New ArcByCSECI
            colEntities.Add(objArc)
            With objArc
                .Xs = dblPoints(5, 1)
                .Ys = dblPoints(5, 2)
                .Xe = dblPoints(3, 1)
                .Ye = dblPoints(3, 2)
                .Xc = dblPoints(4, 1)
                .Yc = dblPoints(4, 2)
                .Direction = -1
                .Restraint(0) = EntitiesCI.Restraints.Fixed
            End With


            ' Seating arc runs from point 3 to its mirror image below the X axis around point 1.
            ' Together with the flanks it forms a continuous curve, because the joins are the
            ' tangent points.
            objArc = New ArcByCSECI
            colEntities.Add(objArc)
            With objArc
                .Xs = dblPoints(3, 1)
                .Ys = dblPoints(3, 2)
                .Xe = dblPoints(3, 1)
                .Ye = -dblPoints(3, 2)
                .Xc = dblPoints(1, 1)
                .Yc = dblPoints(1, 2)
                .Direction = 1
                .Restraint(0) = EntitiesCI.Restraints.Fixed
            End With

            ' Lower flank mirrors the first arc by negating every Y value, running from the
            ' mirrored point 3 out to the mirrored point 5.
            objArc = New ArcByCSECI
            colEntities.Add(objArc)
            With objArc
                .Xs = dblPoints(3, 1)
                .Ys = -dblPoints(3, 2)
                .Xe = dblPoints(5, 1)
                .Ye = -dblPoints(5, 2)
                .Xc = dblPoints(4, 1)
                .Yc = -dblPoints(4, 2)
                .Direction = -1
                .Restraint(0) = EntitiesCI.Restraints.Fixed
            End With

            ' For non-DXF use, an arc about the origin joins the two flank ends along the gap
            ' circle. This closes the outline into a loop.
            If Not blnForDXF Then
                objArc = New ArcByCSECI
                colEntities.Add(objArc)
                With objArc
                    .Xs = dblPoints(5, 1)
                    .Ys = -dblPoints(5, 2)
                    .Xe = dblPoints(5, 1)
                    .Ye = dblPoints(5, 2)
                    .Xc = 0
                    .Yc = 0
                    .Direction = 1
                    .Restraint(0) = EntitiesCI.Restraints.Fixed
                End With
            End If


            ' The collection is rebuilt on each read. Entities from an earlier read are not
            ' updated if the sprocket changes afterwards.
            Return colEntities
        End Get
        Set(ByVal Value As Collection)
            ' The setter only stores the collection in m_colToothEntities; the getter above does
            ' not read it.
            m_colToothEntities = Value
        End Set
    End Property

End Class
#Region " Annotation Class "
''' <summary>
''' Serializable set of on/off switches, one per sprocket value that may appear in an annotation.
''' The PropertySorter type converter orders them in a property grid by their PropertyOrder numbers.
''' </summary>
<Serializable(), TypeConverter(GetType(OrderedPropertyGrid.PropertySorter))> Public Class AnnotationSprocket

#Region " Member Variables "
    ''' <summary>
    ''' Every flag starts True, so a new instance annotates all exposed items until the user clears
    ''' some.
    ''' </summary>
    Private m_blnDiameterPitch As Boolean = True
    Private m_blnNumberofTeeth As Boolean = True
    Private m_blnChainPitch As Boolean = True
    Private m_blnChainNumber As Boolean = True
    Private m_blnDiameterRoller As Boolean = True
    Private m_blnSprocketWidth As Boolean = True
    Private m_blnPointedTooth As Boolean = True
    Private m_blnNumberofStrands As Boolean = True
    Private m_blnSeries As Boolean = True
    Private m_blnAlpha As Boolean = True
    Private m_blnBeta As Boolean = True
    Private m_blnGamma As Boolean = True
    Private m_blnDelta As Boolean = True
    Private m_blnEpsilon As Boolean = True
    Private m_blnZeta As Boolean = True
    Private m_blnEta As Boolean = True
    Private m_blnTheta As Boolean = True
#End Region

#Region " Member Functions "
    ''' <summary>
    ''' Category names carry letter prefixes, which set the order of the grid groups when they are
    ''' sorted alphabetically. PropertyOrder numbers order the items within a group.
    ''' </summary>
    <OrderedPropertyGrid.PropertyOrder(0), _
CategoryAttribute("a Standard"), _
Description("Sets which items will be used during annotating a CAD document.")> _
Public Property Chain_Number() As Boolean
        Get
            Return m_blnChainNumber
        End Get
        Set(ByVal Value As Boolean)
            m_blnChainNumber = Value
        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(10), _
CategoryAttribute("b Tooth Creation"), _
Description("Sets which items will be used during annotating a CAD document.")> _
Public Property Chain_Series() As Boolean
        Get
            Return m_blnSeries
        End Get
        Set(ByVal Value As Boolean)
            m_blnSeries = Value
        End Set
    End Property

    ''' <summary>
    ''' Backed by m_blnAlpha, not by a field named after the property.
    ''' </summary>
    <OrderedPropertyGrid.PropertyOrder(11), _
CategoryAttribute("b Tooth Creation"), _
Description("Sets which items will be used during annotating a CAD document.")> _
Public Property Double_Pitch_Single_Duty() As Boolean
        Get
            Return m_blnAlpha
        End Get
        Set(ByVal Value As Boolean)
            m_blnAlpha = Value
        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(12), _
    CategoryAttribute("b Tooth Creation"), _
            Description("Sets which items will be used during annotating a CAD document.")> _
            Public Property Pointed_Tooth() As Boolean
                Get
                    Return m_blnPointedTooth
                End Get
                Set(ByVal Value As Boolean)
                    m_blnPointedTooth = Value
                End Set
            End Property

  
    <OrderedPropertyGrid.PropertyOrder(20), _
        CategoryAttribute("c Chain/Sprocket Data"), _
      Description("Sets which items will be used during annotating a CAD document.")> _
      Public Property Chain_Pitch() As Boolean
        Get
            Return m_blnChainPitch
        End Get
        Set(ByVal Value As Boolean)
            m_blnChainPitch = Value
        End Set
    End Property

    <OrderedPropertyGrid.PropertyOrder(21), _
        CategoryAttribute("c Chain/Sprocket Data"), _
     Description("Sets which items will be used during annotating a CAD document.")> _
     Public Property Number_of_Teeth() As Boolean
        Get
            Return m_blnNumberofTeeth
        End Get
        Set(ByVal Value As Boolean)
            m_blnNumberofTeeth = Value
        End Set
    End Property
    <OrderedPropertyGrid.PropertyOrder(22), _
           CategoryAttribute("c Chain/Sprocket Data"), _
         Description("Sets which items will be used during annotating a CAD document.")> _
         Public Property Number_of_Strands() As Boolean
        Get
            Return m_blnNumberofStrands
        End Get
        Set(ByVal Value As Boolean)
            m_blnNumberofStrands = Value
        End Set
    End Property
    <OrderedPropertyGrid.PropertyOrder(23), _
            CategoryAttribute("c Chain/Sprocket Data"), _
            Description("Sets which items will be used during annotating a CAD document.")> _
            Public Property Roller_Diameter() As Boolean
        Get
            Return m_blnDiameterRoller
        End Get
        Set(ByVal Value As Boolean)
            m_blnDiameterRoller = Value
        End Set
    End Property
    <OrderedPropertyGrid.PropertyOrder(24), _
          CategoryAttribute("c Chain/Sprocket Data"), _
          Description("Sets which items will be used during annotating a CAD document.")> _
          Public Property Sprocket_Width() As Boolean
        Get
            Return m_blnSprocketWidth
        End Get
        Set(ByVal Value As Boolean)
            m_blnSprocketWidth = Value
        End Set
    End Property
    <OrderedPropertyGrid.PropertyOrder(27), _
          CategoryAttribute("c Chain/Sprocket Data"), _
          Description("Sets which items will be used during annotating a CAD document.")> _
          Public Property Diameter_Pitch() As Boolean
        Get
            Return m_blnDiameterPitch
        End Get
        Set(ByVal Value As Boolean)
            m_blnDiameterPitch = Value
        End Set
    End Property


    ''' <summary>
    ''' Emits one line per enabled flag in a fixed order. That order is set by this code, not by the
    ''' PropertyOrder numbers. Each line is the padded label passed through CadCase, then strHeader,
    ''' then the item name in double quotes, then CR LF.
    ''' </summary>
    Public Function CreateAnnotationString(ByVal strHeader As String) As String

        Dim strAnnotation As String
        strAnnotation = ""
        ' Labels are padded with trailing spaces to 20 characters so the following text lines up
        ' in a column.
        Dim shtLabelLength As Int16 = 20

        ' Example: "Number of Teeth:" is 16 characters, so four spaces are appended before
        ' strHeader and the quoted name "Number of Teeth".
        If Me.Number_of_Teeth Then strAnnotation += CadCase("Number of Teeth:".PadRight(shtLabelLength)) + strHeader + """Number of Teeth""" & Chr(13) + Chr(10)
        If Me.Chain_Pitch Then strAnnotation += CadCase("Chain Pitch:".PadRight(shtLabelLength)) + strHeader + """Chain Pitch""" & Chr(13) + Chr(10)
        If Me.Diameter_Pitch Then strAnnotation += CadCase("Pitch Diameter:".PadRight(shtLabelLength)) + strHeader + """Pitch Diameter""" & Chr(13) + Chr(10)
        If Me.Chain_Number Then strAnnotation += CadCase("Chain Number:".PadRight(shtLabelLength)) + strHeader + """Chain Number""" & Chr(13) + Chr(10)
        If Me.Roller_Diameter Then strAnnotation += CadCase("Diameter Roller:".PadRight(shtLabelLength)) + strHeader + """Diameter Roller""" & Chr(13) + Chr(10)
        If Me.Sprocket_Width Then strAnnotation += CadCase("Sprocket Width:".PadRight(shtLabelLength)) + strHeader + """Sprocket Width""" & Chr(13) + Chr(10)
        If Me.Pointed_Tooth Then strAnnotation += CadCase("Pointed Tooth:".PadRight(shtLabelLength)) + strHeader + """Pointed Tooth""" & Chr(13) + Chr(10)
        ' At 25 characters this label is longer than shtLabelLength, and PadRight never shortens a
        ' string, so it is left unpadded and its text starts further right.
        If Me.Double_Pitch_Single_Duty Then strAnnotation += CadCase("Double Pitch Single Duty:".PadRight(shtLabelLength)) + strHeader + """Double Pitch Single Duty""" & Chr(13) + Chr(10)
        If Me.Number_of_Strands Then strAnnotation += CadCase("Number of Strands:".PadRight(shtLabelLength)) + strHeader + """Number of Strands""" & Chr(13) + Chr(10)
        If Me.Chain_Series Then strAnnotation += CadCase("Series:".PadRight(shtLabelLength)) + strHeader + """Series""" & Chr(13) + Chr(10)


        ' With every flag False the result is an empty string.
        Return strAnnotation
    End Function

#End Region

End Class
#End Region
