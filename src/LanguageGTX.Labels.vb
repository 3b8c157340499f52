Imports System.ComponentModel
Imports GearTrax.OrderedPropertyGrid

''' <summary>
''' The rest of the screen labels. Each reads its translation from m_strProperty; with none
''' stored it gives its own name with the underscores as spaces. The language (myLang) names the
''' language file the labels are saved to and read from.
''' </summary>
<Serializable()> Partial Public Class LanguageGTX

    ''' <summary>
    ''' Number of label slots; slots up to 450 are used by the other parts of the class.
    ''' </summary>
    Private Const intSlots As Integer = 750
    ''' <summary>
    ''' The chosen language, English until something sets it. The property below only reads and
    ''' writes this field: setting it does not check the value, reload the labels or touch any slot.
    ''' </summary>
    Private m_myLang As Languages = Languages.English

    ''' <summary>
    ''' A new object starts with no translation in any slot, so every label property returns its
    ''' default text until a setter stores a value or a saved file fills the array.
    ''' </summary>
    Public Sub New()
        ' In Visual Basic the ReDim bound is the highest index, not the count, so this makes 751
        ' slots numbered 0 to 750. The highest slot this part reads is 728.
        ReDim m_strProperty(intSlots)
    End Sub

    ''' <summary>
    ''' A language file saved by an older version may hold fewer slots; it is grown to the
    ''' present size after loading so that every label can be read.
    ''' </summary>
    <System.Runtime.Serialization.OnDeserialized()>
    Private Sub GrowSlots(ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Formatter-based deserialization of a Serializable class does not run the constructor.
        ' The array is whatever the stream held, so when it held none, an empty array of full size
        ' is made here.
        If m_strProperty Is Nothing Then
            ReDim m_strProperty(intSlots)
        ElseIf m_strProperty.Length <= intSlots Then
            ' Example: an array saved with upper bound 450 has Length 451. That passes the test,
            ' so it grows to 751 elements. Preserve keeps slots 0 to 450, and slots 451 to 750
            ' arrive as Nothing, so those labels show their default names. An array that is
            ' already 751 long (Length above 750) is left alone.
            ReDim Preserve m_strProperty(intSlots)
        End If
    End Sub

    ''' <summary>
    ''' Browsable(False) keeps the language choice out of the property grid, so the grid lists only
    ''' the label texts. Code can still read and set it.
    ''' </summary>
    <Browsable(False)>
    Public Property myLang() As Languages
        Get
            Return m_myLang
        End Get
        Set(value As Languages)
            m_myLang = value
        End Set
    End Property

    ''' <summary>
    ''' The stored translation of a slot, or the default text: the name with underscores as spaces.
    ''' </summary>
    Private Function LabelText(ByVal intSlot As Integer, ByVal strName As String) As String
        ' Only Nothing counts as untranslated. Any stored string is returned exactly as stored, so
        ' putting a label back to its default needs the slot itself set to Nothing.
        If m_strProperty(intSlot) IsNot Nothing Then Return m_strProperty(intSlot)
        ' The default comes from the name passed in, not from the property's own name. Each
        ' underscore becomes one space, so "Center_Distance" gives "Center Distance", a double
        ' underscore gives two spaces, and a trailing underscore gives a trailing space.
        Return Replace(strName, "_", " ")
    End Function

    ''' <summary>
    ''' Every label here is grouped under the Language category in a property grid, and all of them
    ''' carry the same PropertyOrder value of 100.
    ''' </summary>
    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property AGMA_Class As String
        Get
            ' Slot 451 is the first slot of this part. From here the slots rise by one per
            ' property, in ordinal order of the default names, up to 728. Untranslated, this label
            ' gives "AGMA Class".
            Return LabelText(451, "AGMA_Class")
        End Get
        Set(value As String)
            ' Every colon is removed before the text is stored. "AGMA Class:" is saved as "AGMA
            ' Class", but a colon in the middle is lost as well, so "Ratio 1:2" would be stored as
            ' "Ratio 12".
            m_strProperty(451) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Accuracy_Grade_ISO As String
        Get
            ' Saved language files hold the array by position. Moving a property to another slot
            ' number would make existing files show the old translation under the wrong label.
            ' Untranslated, this gives "Accuracy Grade ISO".
            Return LabelText(452, "Accuracy_Grade_ISO")
        End Get
        Set(value As String)
            ' The getter and setter of each property must use the same slot. If they differed, a
            ' stored translation would never be read back.
            m_strProperty(452) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Actual_Maximum As String
        Get
            ' With slot 453 still Nothing, this returns "Actual Maximum".
            Return LabelText(453, "Actual_Maximum")
        End Get
        Set(value As String)
            m_strProperty(453) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Actual_Minimum As String
        Get
            ' Slot 454 sits one above Actual_Maximum because of alphabetical order. Its default is
            ' "Actual Minimum".
            Return LabelText(454, "Actual_Minimum")
        End Get
        Set(value As String)
            m_strProperty(454) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Add_Mod_Coef As String
        Get
            ' "Add_Mod_Coef" comes before "Addendum" because in ordinal order an underscore sorts
            ' before a lowercase "e". Its default is "Add Mod Coef".
            Return LabelText(455, "Add_Mod_Coef")
        End Get
        Set(value As String)
            m_strProperty(455) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Addendum As String
        Get
            ' There are no underscores, so the default is "Addendum" unchanged.
            Return LabelText(456, "Addendum")
        End Get
        Set(value As String)
            m_strProperty(456) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Addendum_Mod As String
        Get
            ' Untranslated slot 457 gives "Addendum Mod".
            Return LabelText(457, "Addendum_Mod")
        End Get
        Set(value As String)
            ' Once this slot holds text, the getter returns that text, even when it matches the
            ' default.
            m_strProperty(457) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Annotate As String
        Get
            ' A single word: slot 458 defaults to "Annotate".
            Return LabelText(458, "Annotate")
        End Get
        Set(value As String)
            m_strProperty(458) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Assembly_Template_File As String
        Get
            ' Untranslated, slot 459 gives "Assembly Template File", with each of the two
            ' underscores turned into a space.
            Return LabelText(459, "Assembly_Template_File")
        End Get
        Set(value As String)
            m_strProperty(459) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Backlash As String
        Get
            ' Slot 460 defaults to "Backlash".
            Return LabelText(460, "Backlash")
        End Get
        Set(value As String)
            m_strProperty(460) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Balance As String
        Get
            ' Slot 461 defaults to "Balance".
            Return LabelText(461, "Balance")
        End Get
        Set(value As String)
            m_strProperty(461) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Base_Diameter As String
        Get
            ' Untranslated slot 462 returns "Base Diameter".
            Return LabelText(462, "Base_Diameter")
        End Get
        Set(value As String)
            m_strProperty(462) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Basic As String
        Get
            ' Slot 463 defaults to "Basic".
            Return LabelText(463, "Basic")
        End Get
        Set(value As String)
            m_strProperty(463) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Belt_Pitch As String
        Get
            ' Untranslated slot 464 gives "Belt Pitch".
            Return LabelText(464, "Belt_Pitch")
        End Get
        Set(value As String)
            m_strProperty(464) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Belt_Section As String
        Get
            ' Slot 465 defaults to "Belt Section".
            Return LabelText(465, "Belt_Section")
        End Get
        Set(value As String)
            m_strProperty(465) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Belt_Width As String
        Get
            ' Slot 466 defaults to "Belt Width".
            Return LabelText(466, "Belt_Width")
        End Get
        Set(value As String)
            m_strProperty(466) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Bending_Strength As String
        Get
            ' Untranslated slot 467 returns "Bending Strength".
            Return LabelText(467, "Bending_Strength")
        End Get
        Set(value As String)
            m_strProperty(467) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Bevel_Inspection As String
        Get
            ' Slot 468 defaults to "Bevel Inspection".
            Return LabelText(468, "Bevel_Inspection")
        End Get
        Set(value As String)
            m_strProperty(468) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Bevel_Type As String
        Get
            ' Slot 469 defaults to "Bevel Type".
            Return LabelText(469, "Bevel_Type")
        End Get
        Set(value As String)
            m_strProperty(469) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Blank_OD As String
        Get
            ' Only underscores change and capitals are kept, so slot 470 defaults to "Blank OD".
            Return LabelText(470, "Blank_OD")
        End Get
        Set(value As String)
            m_strProperty(470) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Bore_Chamfer As String
        Get
            ' Untranslated slot 471 gives "Bore Chamfer".
            Return LabelText(471, "Bore_Chamfer")
        End Get
        Set(value As String)
            m_strProperty(471) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Bore_Diameter As String
        Get
            ' Slot 472 defaults to "Bore Diameter".
            Return LabelText(472, "Bore_Diameter")
        End Get
        Set(value As String)
            m_strProperty(472) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Bushing_Side As String
        Get
            ' Slot 473 defaults to "Bushing Side".
            Return LabelText(473, "Bushing_Side")
        End Get
        Set(value As String)
            m_strProperty(473) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Bushing_Side_Wheel As String
        Get
            ' Untranslated slot 474 returns "Bushing Side Wheel".
            Return LabelText(474, "Bushing_Side_Wheel")
        End Get
        Set(value As String)
            m_strProperty(474) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property CAD As String
        Get
            ' "CAD" sorts before "Center_Distance" because in ordinal order an uppercase "A" comes
            ' before a lowercase "e". Slot 475 defaults to "CAD".
            Return LabelText(475, "CAD")
        End Get
        Set(value As String)
            m_strProperty(475) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property CAD_Version As String
        Get
            ' Slot 476 defaults to "CAD Version".
            Return LabelText(476, "CAD_Version")
        End Get
        Set(value As String)
            m_strProperty(476) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Center_Distance As String
        Get
            ' Untranslated slot 477 gives "Center Distance".
            Return LabelText(477, "Center_Distance")
        End Get
        Set(value As String)
            m_strProperty(477) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Ch_Helical_Factor As String
        Get
            ' Slot 478 defaults to "Ch Helical Factor".
            Return LabelText(478, "Ch_Helical_Factor")
        End Get
        Set(value As String)
            m_strProperty(478) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Chain_Number As String
        Get
            ' Slot 479 defaults to "Chain Number".
            Return LabelText(479, "Chain_Number")
        End Get
        Set(value As String)
            m_strProperty(479) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Chain_Pitch As String
        Get
            ' Untranslated slot 480 returns "Chain Pitch".
            Return LabelText(480, "Chain_Pitch")
        End Get
        Set(value As String)
            m_strProperty(480) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Chain_Series As String
        Get
            ' Slot 481 defaults to "Chain Series".
            Return LabelText(481, "Chain_Series")
        End Get
        Set(value As String)
            m_strProperty(481) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Chamfer_Depth As String
        Get
            ' Slot 482 defaults to "Chamfer Depth".
            Return LabelText(482, "Chamfer_Depth")
        End Get
        Set(value As String)
            m_strProperty(482) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Chamfer_Width As String
        Get
            ' Untranslated slot 483 gives "Chamfer Width".
            Return LabelText(483, "Chamfer_Width")
        End Get
        Set(value As String)
            m_strProperty(483) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Chart As String
        Get
            ' Slot 484 defaults to "Chart".
            Return LabelText(484, "Chart")
        End Get
        Set(value As String)
            m_strProperty(484) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Chordal_Addendum As String
        Get
            ' Slot 485 defaults to "Chordal Addendum".
            Return LabelText(485, "Chordal_Addendum")
        End Get
        Set(value As String)
            m_strProperty(485) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Chordal_Thickness As String
        Get
            ' Untranslated slot 486 returns "Chordal Thickness".
            Return LabelText(486, "Chordal_Thickness")
        End Get
        Set(value As String)
            m_strProperty(486) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Circular_Pitch As String
        Get
            ' Slot 487 defaults to "Circular Pitch".
            Return LabelText(487, "Circular_Pitch")
        End Get
        Set(value As String)
            m_strProperty(487) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Coefficient_Addendum As String
        Get
            ' Slot 488 defaults to "Coefficient Addendum".
            Return LabelText(488, "Coefficient_Addendum")
        End Get
        Set(value As String)
            m_strProperty(488) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Coefficient_Clearance As String
        Get
            ' Untranslated slot 489 gives "Coefficient Clearance".
            Return LabelText(489, "Coefficient_Clearance")
        End Get
        Set(value As String)
            m_strProperty(489) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Coefficient_Dedendum As String
        Get
            ' Slot 490 defaults to "Coefficient Dedendum".
            Return LabelText(490, "Coefficient_Dedendum")
        End Get
        Set(value As String)
            m_strProperty(490) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Coefficient_Fillet As String
        Get
            ' Slot 491 defaults to "Coefficient Fillet".
            Return LabelText(491, "Coefficient_Fillet")
        End Get
        Set(value As String)
            m_strProperty(491) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Color_Options As String
        Get
            ' Untranslated slot 492 returns "Color Options".
            Return LabelText(492, "Color_Options")
        End Get
        Set(value As String)
            m_strProperty(492) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Component_Selector As String
        Get
            ' Slot 493 defaults to "Component Selector".
            Return LabelText(493, "Component_Selector")
        End Get
        Set(value As String)
            m_strProperty(493) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Constrain_Involute_Sketch As String
        Get
            ' Slot 494 defaults to "Constrain Involute Sketch".
            Return LabelText(494, "Constrain_Involute_Sketch")
        End Get
        Set(value As String)
            m_strProperty(494) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Create As String
        Get
            ' Untranslated slot 495 gives "Create".
            Return LabelText(495, "Create")
        End Get
        Set(value As String)
            m_strProperty(495) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Create_in_CAD As String
        Get
            ' Slot 496 defaults to "Create in CAD". The lowercase "in" is kept as written.
            Return LabelText(496, "Create_in_CAD")
        End Get
        Set(value As String)
            m_strProperty(496) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Crown_to_Apex As String
        Get
            ' Slot 497 defaults to "Crown to Apex".
            Return LabelText(497, "Crown_to_Apex")
        End Get
        Set(value As String)
            m_strProperty(497) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Crown_to_Back As String
        Get
            ' Untranslated slot 498 returns "Crown to Back".
            Return LabelText(498, "Crown_to_Back")
        End Get
        Set(value As String)
            m_strProperty(498) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Crowning_Drop As String
        Get
            ' Slot 499 defaults to "Crowning Drop".
            Return LabelText(499, "Crowning_Drop")
        End Get
        Set(value As String)
            m_strProperty(499) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Crowning_Radius As String
        Get
            ' Slot 500 defaults to "Crowning Radius".
            Return LabelText(500, "Crowning_Radius")
        End Get
        Set(value As String)
            m_strProperty(500) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Crowning_Sketches As String
        Get
            ' Untranslated slot 501 gives "Crowning Sketches".
            Return LabelText(501, "Crowning_Sketches")
        End Get
        Set(value As String)
            m_strProperty(501) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Cumu_Pitch_Deviation_Tol As String
        Get
            ' Slot 502 defaults to "Cumu Pitch Deviation Tol". The shortened words stay shortened
            ' in the default text.
            Return LabelText(502, "Cumu_Pitch_Deviation_Tol")
        End Get
        Set(value As String)
            m_strProperty(502) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Cumulative_Pitch_Deviation_ISO As String
        Get
            ' Slot 503 defaults to "Cumulative Pitch Deviation ISO".
            Return LabelText(503, "Cumulative_Pitch_Deviation_ISO")
        End Get
        Set(value As String)
            m_strProperty(503) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Cut_Adjustment As String
        Get
            ' Untranslated slot 504 returns "Cut Adjustment".
            Return LabelText(504, "Cut_Adjustment")
        End Get
        Set(value As String)
            m_strProperty(504) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Cut_Method As String
        Get
            ' Slot 505 defaults to "Cut Method".
            Return LabelText(505, "Cut_Method")
        End Get
        Set(value As String)
            m_strProperty(505) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property DIN_3972_Profile As String
        Get
            ' Digits pass through unchanged, so slot 506 defaults to "DIN 3972 Profile".
            Return LabelText(506, "DIN_3972_Profile")
        End Get
        Set(value As String)
            m_strProperty(506) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Decimal_Places As String
        Get
            ' Untranslated slot 507 gives "Decimal Places".
            Return LabelText(507, "Decimal_Places")
        End Get
        Set(value As String)
            m_strProperty(507) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Dedendum As String
        Get
            ' Slot 508 defaults to "Dedendum".
            Return LabelText(508, "Dedendum")
        End Get
        Set(value As String)
            m_strProperty(508) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Deep_Groove As String
        Get
            ' Slot 509 defaults to "Deep Groove".
            Return LabelText(509, "Deep_Groove")
        End Get
        Set(value As String)
            m_strProperty(509) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Default_Units As String
        Get
            ' Untranslated slot 510 returns "Default Units".
            Return LabelText(510, "Default_Units")
        End Get
        Set(value As String)
            m_strProperty(510) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Diameter_Nominal_SAE As String
        Get
            ' Slot 511 defaults to "Diameter Nominal SAE".
            Return LabelText(511, "Diameter_Nominal_SAE")
        End Get
        Set(value As String)
            m_strProperty(511) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Diameter_Ref_DIN As String
        Get
            ' Slot 512 defaults to "Diameter Ref DIN".
            Return LabelText(512, "Diameter_Ref_DIN")
        End Get
        Set(value As String)
            m_strProperty(512) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Diameter_TIF As String
        Get
            ' "Diameter_TIF" comes before "Diameter_Tolerance" because an uppercase "I" sorts
            ' before a lowercase "o". Its default is "Diameter TIF".
            Return LabelText(513, "Diameter_TIF")
        End Get
        Set(value As String)
            m_strProperty(513) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Diameter_Tolerance As String
        Get
            ' Slot 514 defaults to "Diameter Tolerance".
            Return LabelText(514, "Diameter_Tolerance")
        End Get
        Set(value As String)
            m_strProperty(514) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Diametral_Pitch As String
        Get
            ' Untranslated slot 515 gives "Diametral Pitch".
            Return LabelText(515, "Diametral_Pitch")
        End Get
        Set(value As String)
            m_strProperty(515) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Diametral_Pitch_Normal As String
        Get
            ' Slot 516 defaults to "Diametral Pitch Normal".
            Return LabelText(516, "Diametral_Pitch_Normal")
        End Get
        Set(value As String)
            m_strProperty(516) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Diametral_Pitch_Stub As String
        Get
            ' Slot 517 defaults to "Diametral Pitch Stub".
            Return LabelText(517, "Diametral_Pitch_Stub")
        End Get
        Set(value As String)
            m_strProperty(517) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Direction_of_Wheel As String
        Get
            ' Untranslated slot 518 returns "Direction of Wheel".
            Return LabelText(518, "Direction_of_Wheel")
        End Get
        Set(value As String)
            m_strProperty(518) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property EXTERNAL As String
        Get
            ' "EXTERNAL" comes before "Eccentric_Radius" because an uppercase "X" sorts before a
            ' lowercase "c". With no underscore, the default stays "EXTERNAL".
            Return LabelText(519, "EXTERNAL")
        End Get
        Set(value As String)
            m_strProperty(519) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Eccentric_Radius As String
        Get
            ' Slot 520 defaults to "Eccentric Radius".
            Return LabelText(520, "Eccentric_Radius")
        End Get
        Set(value As String)
            m_strProperty(520) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Effective_Maximum As String
        Get
            ' Untranslated slot 521 gives "Effective Maximum".
            Return LabelText(521, "Effective_Maximum")
        End Get
        Set(value As String)
            m_strProperty(521) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Effective_Minimum As String
        Get
            ' Slot 522 defaults to "Effective Minimum".
            Return LabelText(522, "Effective_Minimum")
        End Get
        Set(value As String)
            m_strProperty(522) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Enveloping_System As String
        Get
            ' Slot 523 defaults to "Enveloping System".
            Return LabelText(523, "Enveloping_System")
        End Get
        Set(value As String)
            m_strProperty(523) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Exit_Text As String
        Get
            ' Untranslated slot 524 returns "Exit Text".
            Return LabelText(524, "Exit_Text")
        End Get
        Set(value As String)
            m_strProperty(524) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property External_Designation As String
        Get
            ' Slot 525 defaults to "External Designation".
            Return LabelText(525, "External_Designation")
        End Get
        Set(value As String)
            m_strProperty(525) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property External_Spline_Settings As String
        Get
            ' Slot 526 defaults to "External Spline Settings".
            Return LabelText(526, "External_Spline_Settings")
        End Get
        Set(value As String)
            m_strProperty(526) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Face_Angle As String
        Get
            ' Untranslated slot 527 gives "Face Angle".
            Return LabelText(527, "Face_Angle")
        End Get
        Set(value As String)
            m_strProperty(527) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Face_Width As String
        Get
            ' Slot 528 defaults to "Face Width".
            Return LabelText(528, "Face_Width")
        End Get
        Set(value As String)
            m_strProperty(528) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Face_Width_Wheel As String
        Get
            ' "Face_Width_Wheel" comes before "Face_to_Back" because an uppercase "W" sorts before
            ' a lowercase "t". Its default is "Face Width Wheel".
            Return LabelText(529, "Face_Width_Wheel")
        End Get
        Set(value As String)
            m_strProperty(529) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Face_to_Back As String
        Get
            ' Slot 530 defaults to "Face to Back".
            Return LabelText(530, "Face_to_Back")
        End Get
        Set(value As String)
            m_strProperty(530) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Fellows_Stub As String
        Get
            ' Untranslated slot 531 returns "Fellows Stub".
            Return LabelText(531, "Fellows_Stub")
        End Get
        Set(value As String)
            m_strProperty(531) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Fillet_Radius As String
        Get
            ' Slot 532 defaults to "Fillet Radius".
            Return LabelText(532, "Fillet_Radius")
        End Get
        Set(value As String)
            m_strProperty(532) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Fit_Class As String
        Get
            ' Slot 533 defaults to "Fit Class".
            Return LabelText(533, "Fit_Class")
        End Get
        Set(value As String)
            m_strProperty(533) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Flange_Creation As String
        Get
            ' Untranslated slot 534 gives "Flange Creation".
            Return LabelText(534, "Flange_Creation")
        End Get
        Set(value As String)
            m_strProperty(534) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Flange_ID As String
        Get
            ' Slot 535 defaults to "Flange ID".
            Return LabelText(535, "Flange_ID")
        End Get
        Set(value As String)
            m_strProperty(535) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Flange_OD As String
        Get
            ' Slot 536 defaults to "Flange OD".
            Return LabelText(536, "Flange_OD")
        End Get
        Set(value As String)
            m_strProperty(536) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Flange_Thickness As String
        Get
            ' Untranslated slot 537 returns "Flange Thickness".
            Return LabelText(537, "Flange_Thickness")
        End Get
        Set(value As String)
            m_strProperty(537) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Font_Options As String
        Get
            ' Slot 538 defaults to "Font Options".
            Return LabelText(538, "Font_Options")
        End Get
        Set(value As String)
            m_strProperty(538) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Full_Fillet_Radius_Hobbed As String
        Get
            ' Slot 539 defaults to "Full Fillet Radius Hobbed".
            Return LabelText(539, "Full_Fillet_Radius_Hobbed")
        End Get
        Set(value As String)
            m_strProperty(539) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property GEAR As String
        Get
            ' "GEAR" comes before "Gage_Space_Width" because an uppercase "E" sorts before a
            ' lowercase "a". It defaults to "GEAR".
            Return LabelText(540, "GEAR")
        End Get
        Set(value As String)
            m_strProperty(540) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Gage_Space_Width As String
        Get
            ' Untranslated slot 541 gives "Gage Space Width".
            Return LabelText(541, "Gage_Space_Width")
        End Get
        Set(value As String)
            m_strProperty(541) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Gear_Ratio As String
        Get
            ' Slot 542 defaults to "Gear Ratio".
            Return LabelText(542, "Gear_Ratio")
        End Get
        Set(value As String)
            m_strProperty(542) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Gear_Standard As String
        Get
            ' Slot 543 defaults to "Gear Standard".
            Return LabelText(543, "Gear_Standard")
        End Get
        Set(value As String)
            m_strProperty(543) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Gear_System As String
        Get
            ' Untranslated slot 544 returns "Gear System".
            Return LabelText(544, "Gear_System")
        End Get
        Set(value As String)
            m_strProperty(544) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Gear_Tooth_Quality As String
        Get
            ' Slot 545 defaults to "Gear Tooth Quality".
            Return LabelText(545, "Gear_Tooth_Quality")
        End Get
        Set(value As String)
            m_strProperty(545) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property General_Options As String
        Get
            ' Slot 546 defaults to "General Options".
            Return LabelText(546, "General_Options")
        End Get
        Set(value As String)
            m_strProperty(546) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Generating_Diameter As String
        Get
            ' Untranslated slot 547 gives "Generating Diameter".
            Return LabelText(547, "Generating_Diameter")
        End Get
        Set(value As String)
            m_strProperty(547) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Gradient_Control As String
        Get
            ' Slot 548 defaults to "Gradient Control".
            Return LabelText(548, "Gradient_Control")
        End Get
        Set(value As String)
            m_strProperty(548) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property HP_Input_Horsepower As String
        Get
            ' Slot 549 defaults to "HP Input Horsepower".
            Return LabelText(549, "HP_Input_Horsepower")
        End Get
        Set(value As String)
            m_strProperty(549) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property HUB_MOUNTING As String
        Get
            ' "HUB_MOUNTING" sorts between "HP_..." and "Hand_..." because "P" comes before "U",
            ' and both come before a lowercase "a". It defaults to "HUB MOUNTING".
            Return LabelText(550, "HUB_MOUNTING")
        End Get
        Set(value As String)
            m_strProperty(550) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Hand_of_Helix As String
        Get
            ' Untranslated slot 551 returns "Hand of Helix".
            Return LabelText(551, "Hand_of_Helix")
        End Get
        Set(value As String)
            m_strProperty(551) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Hand_of_Spiral_Pinion As String
        Get
            ' Slot 552 defaults to "Hand of Spiral Pinion".
            Return LabelText(552, "Hand_of_Spiral_Pinion")
        End Get
        Set(value As String)
            m_strProperty(552) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Helix_Angle As String
        Get
            ' Slot 553 defaults to "Helix Angle".
            Return LabelText(553, "Helix_Angle")
        End Get
        Set(value As String)
            m_strProperty(553) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Helix_Form_Tolerance As String
        Get
            ' Untranslated slot 554 gives "Helix Form Tolerance".
            Return LabelText(554, "Helix_Form_Tolerance")
        End Get
        Set(value As String)
            m_strProperty(554) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Helix_Slope_Tolerance As String
        Get
            ' Slot 555 defaults to "Helix Slope Tolerance".
            Return LabelText(555, "Helix_Slope_Tolerance")
        End Get
        Set(value As String)
            m_strProperty(555) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Helix_Tolerance_Total As String
        Get
            ' Slot 556 defaults to "Helix Tolerance Total".
            Return LabelText(556, "Helix_Tolerance_Total")
        End Get
        Set(value As String)
            m_strProperty(556) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Hob_Protuberance As String
        Get
            ' Untranslated slot 557 returns "Hob Protuberance".
            Return LabelText(557, "Hob_Protuberance")
        End Get
        Set(value As String)
            m_strProperty(557) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Hob_Protuberance__PRO_Version_Only As String
        Get
            ' The double underscore becomes two spaces, so the default here is "Hob Protuberance
            ' PRO Version Only", with a double gap. A translation stored in slot 558 replaces it
            ' whole.
            Return LabelText(558, "Hob_Protuberance__PRO_Version_Only")
        End Get
        Set(value As String)
            m_strProperty(558) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Hub As String
        Get
            ' Slot 559 defaults to "Hub".
            Return LabelText(559, "Hub")
        End Get
        Set(value As String)
            m_strProperty(559) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Hub_Chamfer_1st As String
        Get
            ' Untranslated slot 560 gives "Hub Chamfer 1st".
            Return LabelText(560, "Hub_Chamfer_1st")
        End Get
        Set(value As String)
            m_strProperty(560) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Hub_Chamfer_2nd As String
        Get
            ' Slot 561 defaults to "Hub Chamfer 2nd".
            Return LabelText(561, "Hub_Chamfer_2nd")
        End Get
        Set(value As String)
            m_strProperty(561) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Hub_Diameter_1st As String
        Get
            ' Slot 562 defaults to "Hub Diameter 1st".
            Return LabelText(562, "Hub_Diameter_1st")
        End Get
        Set(value As String)
            m_strProperty(562) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Hub_Diameter_2nd As String
        Get
            ' Untranslated slot 563 returns "Hub Diameter 2nd".
            Return LabelText(563, "Hub_Diameter_2nd")
        End Get
        Set(value As String)
            m_strProperty(563) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Hub_Projection_1st As String
        Get
            ' Slot 564 defaults to "Hub Projection 1st".
            Return LabelText(564, "Hub_Projection_1st")
        End Get
        Set(value As String)
            m_strProperty(564) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Hub_Projection_2nd As String
        Get
            ' Slot 565 defaults to "Hub Projection 2nd".
            Return LabelText(565, "Hub_Projection_2nd")
        End Get
        Set(value As String)
            m_strProperty(565) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Hunting_Mesh As String
        Get
            ' Untranslated slot 566 gives "Hunting Mesh".
            Return LabelText(566, "Hunting_Mesh")
        End Get
        Set(value As String)
            m_strProperty(566) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property INTERNAL As String
        Get
            ' "INTERNAL" comes before "Inspect" because an uppercase "N" sorts before a lowercase
            ' "n". It defaults to "INTERNAL".
            Return LabelText(567, "INTERNAL")
        End Get
        Set(value As String)
            m_strProperty(567) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Inspect As String
        Get
            ' Slot 568 defaults to "Inspect".
            Return LabelText(568, "Inspect")
        End Get
        Set(value As String)
            m_strProperty(568) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Internal_Designation As String
        Get
            ' Untranslated slot 569 returns "Internal Designation".
            Return LabelText(569, "Internal_Designation")
        End Get
        Set(value As String)
            m_strProperty(569) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Internal_Spline_Settings As String
        Get
            ' Slot 570 defaults to "Internal Spline Settings".
            Return LabelText(570, "Internal_Spline_Settings")
        End Get
        Set(value As String)
            m_strProperty(570) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Internal_Spline_as_Bore_for_Gear As String
        Get
            ' Slot 571 defaults to "Internal Spline as Bore for Gear".
            Return LabelText(571, "Internal_Spline_as_Bore_for_Gear")
        End Get
        Set(value As String)
            m_strProperty(571) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Internal_Spline_as_Bore_for_Pinion As String
        Get
            ' Untranslated slot 572 gives "Internal Spline as Bore for Pinion". This is the
            ' longest default in this stretch, so translations here may need the most room on
            ' screen.
            Return LabelText(572, "Internal_Spline_as_Bore_for_Pinion")
        End Get
        Set(value As String)
            m_strProperty(572) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Involute_Precision As String
        Get
            ' Slot 573 defaults to "Involute Precision".
            Return LabelText(573, "Involute_Precision")
        End Get
        Set(value As String)
            m_strProperty(573) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Joined_Parts As String
        Get
            ' Slot 574 defaults to "Joined Parts".
            Return LabelText(574, "Joined_Parts")
        End Get
        Set(value As String)
            m_strProperty(574) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property K_Factor As String
        Get
            ' Untranslated slot 575 returns "K Factor".
            Return LabelText(575, "K_Factor")
        End Get
        Set(value As String)
            m_strProperty(575) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Keyway As String
        Get
            ' Slot 576 defaults to "Keyway".
            Return LabelText(576, "Keyway")
        End Get
        Set(value As String)
            m_strProperty(576) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Keyway_Depth As String
        Get
            ' Slot 577 defaults to "Keyway Depth".
            Return LabelText(577, "Keyway_Depth")
        End Get
        Set(value As String)
            m_strProperty(577) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Keyway_Position As String
        Get
            ' Untranslated slot 578 gives "Keyway Position".
            Return LabelText(578, "Keyway_Position")
        End Get
        Set(value As String)
            m_strProperty(578) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Keyway_Width As String
        Get
            ' Slot 579 defaults to "Keyway Width".
            Return LabelText(579, "Keyway_Width")
        End Get
        Set(value As String)
            m_strProperty(579) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Kpsi_Helix_Angle_Factor As String
        Get
            ' "Kpsi_..." comes after every "Keyway" name because a lowercase "p" sorts after a
            ' lowercase "e". Its default is "Kpsi Helix Angle Factor".
            Return LabelText(580, "Kpsi_Helix_Angle_Factor")
        End Get
        Set(value As String)
            m_strProperty(580) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Language_Selector As String
        Get
            ' Untranslated slot 581 returns "Language Selector".
            Return LabelText(581, "Language_Selector")
        End Get
        Set(value As String)
            m_strProperty(581) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Lead_Angle_Worm As String
        Get
            ' Slot 582 defaults to "Lead Angle Worm".
            Return LabelText(582, "Lead_Angle_Worm")
        End Get
        Set(value As String)
            m_strProperty(582) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Lead_Crowning As String
        Get
            ' Slot 583 defaults to "Lead Crowning".
            Return LabelText(583, "Lead_Crowning")
        End Get
        Set(value As String)
            m_strProperty(583) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Lead_Wheel As String
        Get
            ' Untranslated slot 584 gives "Lead Wheel".
            Return LabelText(584, "Lead_Wheel")
        End Get
        Set(value As String)
            m_strProperty(584) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Lead_Worm As String
        Get
            ' Slot 585 defaults to "Lead Worm".
            Return LabelText(585, "Lead_Worm")
        End Get
        Set(value As String)
            m_strProperty(585) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Length As String
        Get
            ' Slot 586 defaults to "Length".
            Return LabelText(586, "Length")
        End Get
        Set(value As String)
            m_strProperty(586) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Line_Weight As String
        Get
            ' Untranslated slot 587 returns "Line Weight".
            Return LabelText(587, "Line_Weight")
        End Get
        Set(value As String)
            m_strProperty(587) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Loading As String
        Get
            ' Slot 588 defaults to "Loading".
            Return LabelText(588, "Loading")
        End Get
        Set(value As String)
            m_strProperty(588) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Major_Diameter As String
        Get
            ' Slot 589 defaults to "Major Diameter".
            Return LabelText(589, "Major_Diameter")
        End Get
        Set(value As String)
            m_strProperty(589) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Major_Maximum As String
        Get
            ' Untranslated slot 590 gives "Major Maximum".
            Return LabelText(590, "Major_Maximum")
        End Get
        Set(value As String)
            m_strProperty(590) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Major_Minimum As String
        Get
            ' Slot 591 defaults to "Major Minimum".
            Return LabelText(591, "Major_Minimum")
        End Get
        Set(value As String)
            m_strProperty(591) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Major_Outside_Radius As String
        Get
            ' Slot 592 defaults to "Major Outside Radius".
            Return LabelText(592, "Major_Outside_Radius")
        End Get
        Set(value As String)
            m_strProperty(592) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Major_Pitch_Radius As String
        Get
            ' Untranslated slot 593 returns "Major Pitch Radius".
            Return LabelText(593, "Major_Pitch_Radius")
        End Get
        Set(value As String)
            m_strProperty(593) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Manufacturing_Method_DIN_only As String
        Get
            ' Slot 594 defaults to "Manufacturing Method DIN only".
            Return LabelText(594, "Manufacturing_Method_DIN_only")
        End Get
        Set(value As String)
            m_strProperty(594) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Measurement_Between_Pins As String
        Get
            ' Slot 595 defaults to "Measurement Between Pins".
            Return LabelText(595, "Measurement_Between_Pins")
        End Get
        Set(value As String)
            m_strProperty(595) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Measurement_Maximum As String
        Get
            ' Untranslated slot 596 gives "Measurement Maximum".
            Return LabelText(596, "Measurement_Maximum")
        End Get
        Set(value As String)
            m_strProperty(596) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Measurement_Minimum As String
        Get
            ' Slot 597 defaults to "Measurement Minimum".
            Return LabelText(597, "Measurement_Minimum")
        End Get
        Set(value As String)
            m_strProperty(597) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Measurement_Over_3_Pins As String
        Get
            ' Slot 598 defaults to "Measurement Over 3 Pins". The digit stays as a digit.
            Return LabelText(598, "Measurement_Over_3_Pins")
        End Get
        Set(value As String)
            m_strProperty(598) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Measurement_Over_Pins As String
        Get
            ' Untranslated slot 599 returns "Measurement Over Pins".
            Return LabelText(599, "Measurement_Over_Pins")
        End Get
        Set(value As String)
            m_strProperty(599) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Minimize As String
        Get
            ' Slot 600 defaults to "Minimize".
            Return LabelText(600, "Minimize")
        End Get
        Set(value As String)
            m_strProperty(600) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Minor_Diameter As String
        Get
            ' Slot 601 defaults to "Minor Diameter".
            Return LabelText(601, "Minor_Diameter")
        End Get
        Set(value As String)
            m_strProperty(601) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Minor_Maximum As String
        Get
            ' Untranslated slot 602 gives "Minor Maximum".
            Return LabelText(602, "Minor_Maximum")
        End Get
        Set(value As String)
            m_strProperty(602) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Minor_Minimum As String
        Get
            ' Slot 603 defaults to "Minor Minimum".
            Return LabelText(603, "Minor_Minimum")
        End Get
        Set(value As String)
            m_strProperty(603) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Minor_Outside_Radius As String
        Get
            ' Slot 604 defaults to "Minor Outside Radius".
            Return LabelText(604, "Minor_Outside_Radius")
        End Get
        Set(value As String)
            m_strProperty(604) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Minor_Pitch_Radius As String
        Get
            ' Untranslated slot 605 returns "Minor Pitch Radius".
            Return LabelText(605, "Minor_Pitch_Radius")
        End Get
        Set(value As String)
            m_strProperty(605) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Module_ As String
        Get
            ' The trailing underscore in the name passed in becomes a trailing space, so the
            ' default is "Module " with a space at the end. Any code that compares this label with
            ' "Module" will not match until a translation is stored.
            Return LabelText(606, "Module_")
        End Get
        Set(value As String)
            m_strProperty(606) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Module_Normal As String
        Get
            ' Slot 607 defaults to "Module Normal".
            Return LabelText(607, "Module_Normal")
        End Get
        Set(value As String)
            m_strProperty(607) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Mounting_Distance As String
        Get
            ' Untranslated slot 608 gives "Mounting Distance".
            Return LabelText(608, "Mounting_Distance")
        End Get
        Set(value As String)
            m_strProperty(608) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Normal As String
        Get
            ' Slot 609 defaults to "Normal".
            Return LabelText(609, "Normal")
        End Get
        Set(value As String)
            m_strProperty(609) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Normal_Minimum As String
        Get
            ' Slot 610 defaults to "Normal Minimum".
            Return LabelText(610, "Normal_Minimum")
        End Get
        Set(value As String)
            m_strProperty(610) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Number_1 As String
        Get
            ' Untranslated slot 611 returns "Number 1". The digit follows the single space left by
            ' the underscore.
            Return LabelText(611, "Number_1")
        End Get
        Set(value As String)
            m_strProperty(611) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Number_2 As String
        Get
            ' Slot 612 defaults to "Number 2".
            Return LabelText(612, "Number_2")
        End Get
        Set(value As String)
            m_strProperty(612) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Number_3 As String
        Get
            ' Slot 613 defaults to "Number 3".
            Return LabelText(613, "Number_3")
        End Get
        Set(value As String)
            m_strProperty(613) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Number_of_Grooves As String
        Get
            ' Untranslated slot 614 gives "Number of Grooves".
            Return LabelText(614, "Number_of_Grooves")
        End Get
        Set(value As String)
            m_strProperty(614) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Number_of_Lobes As String
        Get
            ' Slot 615 defaults to "Number of Lobes".
            Return LabelText(615, "Number_of_Lobes")
        End Get
        Set(value As String)
            m_strProperty(615) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Number_of_Strands As String
        Get
            ' Slot 616 defaults to "Number of Strands".
            Return LabelText(616, "Number_of_Strands")
        End Get
        Set(value As String)
            m_strProperty(616) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Number_of_Successive_Pitches As String
        Get
            ' Untranslated slot 617 returns "Number of Successive Pitches".
            Return LabelText(617, "Number_of_Successive_Pitches")
        End Get
        Set(value As String)
            m_strProperty(617) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Number_of_Teeth As String
        Get
            ' Slot 618 defaults to "Number of Teeth".
            Return LabelText(618, "Number_of_Teeth")
        End Get
        Set(value As String)
            m_strProperty(618) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Number_of_Tooth_Loft_Sketches As String
        Get
            ' Slot 619 defaults to "Number of Tooth Loft Sketches".
            Return LabelText(619, "Number_of_Tooth_Loft_Sketches")
        End Get
        Set(value As String)
            m_strProperty(619) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Options As String
        Get
            ' Untranslated slot 620 gives "Options".
            Return LabelText(620, "Options")
        End Get
        Set(value As String)
            m_strProperty(620) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Outside_Diameter As String
        Get
            ' Slot 621 defaults to "Outside Diameter".
            Return LabelText(621, "Outside_Diameter")
        End Get
        Set(value As String)
            m_strProperty(621) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Outside_Diameter_Wheel As String
        Get
            ' Slot 622 defaults to "Outside Diameter Wheel".
            Return LabelText(622, "Outside_Diameter_Wheel")
        End Get
        Set(value As String)
            m_strProperty(622) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Outside_Diameter_Worm As String
        Get
            ' Untranslated slot 623 returns "Outside Diameter Worm".
            Return LabelText(623, "Outside_Diameter_Worm")
        End Get
        Set(value As String)
            m_strProperty(623) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Over_3_Pins As String
        Get
            ' Slot 624 defaults to "Over 3 Pins".
            Return LabelText(624, "Over_3_Pins")
        End Get
        Set(value As String)
            m_strProperty(624) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property PINION As String
        Get
            ' "PINION" comes before "Part_Template_File" because an uppercase "I" sorts before a
            ' lowercase "a". It defaults to "PINION".
            Return LabelText(625, "PINION")
        End Get
        Set(value As String)
            m_strProperty(625) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Part_Template_File As String
        Get
            ' Untranslated slot 626 gives "Part Template File".
            Return LabelText(626, "Part_Template_File")
        End Get
        Set(value As String)
            m_strProperty(626) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Pin_Diameter As String
        Get
            ' Slot 627 defaults to "Pin Diameter".
            Return LabelText(627, "Pin_Diameter")
        End Get
        Set(value As String)
            m_strProperty(627) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Pitch_Angle As String
        Get
            ' Slot 628 defaults to "Pitch Angle".
            Return LabelText(628, "Pitch_Angle")
        End Get
        Set(value As String)
            m_strProperty(628) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Pitch_Angles_Sum As String
        Get
            ' Untranslated slot 629 returns "Pitch Angles Sum".
            Return LabelText(629, "Pitch_Angles_Sum")
        End Get
        Set(value As String)
            m_strProperty(629) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Pitch_Curve_Length As String
        Get
            ' Slot 630 defaults to "Pitch Curve Length".
            Return LabelText(630, "Pitch_Curve_Length")
        End Get
        Set(value As String)
            m_strProperty(630) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Pitch_Diameter As String
        Get
            ' Slot 631 defaults to "Pitch Diameter".
            Return LabelText(631, "Pitch_Diameter")
        End Get
        Set(value As String)
            m_strProperty(631) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Pitch_Diameter_Wheel As String
        Get
            ' Untranslated slot 632 gives "Pitch Diameter Wheel".
            Return LabelText(632, "Pitch_Diameter_Wheel")
        End Get
        Set(value As String)
            m_strProperty(632) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Pitch_Diameter_Worm As String
        Get
            ' Slot 633 defaults to "Pitch Diameter Worm". It comes before "Pitch_Diameter_of_Pins"
            ' because an uppercase "W" sorts before a lowercase "o".
            Return LabelText(633, "Pitch_Diameter_Worm")
        End Get
        Set(value As String)
            m_strProperty(633) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Pitch_Diameter_of_Pins As String
        Get
            ' Slot 634 defaults to "Pitch Diameter of Pins".
            Return LabelText(634, "Pitch_Diameter_of_Pins")
        End Get
        Set(value As String)
            m_strProperty(634) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Pitch_Variation As String
        Get
            ' Untranslated slot 635 returns "Pitch Variation".
            Return LabelText(635, "Pitch_Variation")
        End Get
        Set(value As String)
            m_strProperty(635) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Pitting_Resistance As String
        Get
            ' Slot 636 defaults to "Pitting Resistance".
            Return LabelText(636, "Pitting_Resistance")
        End Get
        Set(value As String)
            m_strProperty(636) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Points_per_Lobe As String
        Get
            ' Slot 637 defaults to "Points per Lobe".
            Return LabelText(637, "Points_per_Lobe")
        End Get
        Set(value As String)
            m_strProperty(637) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Pressure_Angle As String
        Get
            ' Untranslated slot 638 gives "Pressure Angle".
            Return LabelText(638, "Pressure_Angle")
        End Get
        Set(value As String)
            m_strProperty(638) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Pressure_Angle_Normal As String
        Get
            ' Slot 639 defaults to "Pressure Angle Normal".
            Return LabelText(639, "Pressure_Angle_Normal")
        End Get
        Set(value As String)
            m_strProperty(639) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Profile As String
        Get
            ' Slot 640 defaults to "Profile".
            Return LabelText(640, "Profile")
        End Get
        Set(value As String)
            m_strProperty(640) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Profile_Form_Tolerance As String
        Get
            ' Untranslated slot 641 returns "Profile Form Tolerance".
            Return LabelText(641, "Profile_Form_Tolerance")
        End Get
        Set(value As String)
            m_strProperty(641) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Profile_Slope_Tolerance As String
        Get
            ' Slot 642 defaults to "Profile Slope Tolerance".
            Return LabelText(642, "Profile_Slope_Tolerance")
        End Get
        Set(value As String)
            m_strProperty(642) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Profile_Tolerance_Total As String
        Get
            ' Slot 643 defaults to "Profile Tolerance Total".
            Return LabelText(643, "Profile_Tolerance_Total")
        End Get
        Set(value As String)
            m_strProperty(643) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Pulley_Width As String
        Get
            ' Untranslated slot 644 gives "Pulley Width".
            Return LabelText(644, "Pulley_Width")
        End Get
        Set(value As String)
            m_strProperty(644) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property REQ_W_Tooth_Load As String
        Get
            ' Slot 645 defaults to "REQ W Tooth Load".
            Return LabelText(645, "REQ_W_Tooth_Load")
        End Get
        Set(value As String)
            m_strProperty(645) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property RPM As String
        Get
            ' Slot 646 defaults to "RPM".
            Return LabelText(646, "RPM")
        End Get
        Set(value As String)
            m_strProperty(646) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Rack_Depth As String
        Get
            ' Untranslated slot 647 returns "Rack Depth".
            Return LabelText(647, "Rack_Depth")
        End Get
        Set(value As String)
            m_strProperty(647) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Radial_Runout As String
        Get
            ' Slot 648 defaults to "Radial Runout".
            Return LabelText(648, "Radial_Runout")
        End Get
        Set(value As String)
            m_strProperty(648) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Ratio As String
        Get
            ' Slot 649 defaults to "Ratio".
            Return LabelText(649, "Ratio")
        End Get
        Set(value As String)
            ' This is the label where losing colons is easiest to see: a translation typed as
            ' "Ratio (1:n)" is stored as "Ratio (1n)".
            m_strProperty(649) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Redo As String
        Get
            ' Untranslated slot 650 gives "Redo".
            Return LabelText(650, "Redo")
        End Get
        Set(value As String)
            m_strProperty(650) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Reference_Diameter_ISO As String
        Get
            ' Slot 651 defaults to "Reference Diameter ISO".
            Return LabelText(651, "Reference_Diameter_ISO")
        End Get
        Set(value As String)
            m_strProperty(651) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Roller_Diameter As String
        Get
            ' Slot 652 defaults to "Roller Diameter".
            Return LabelText(652, "Roller_Diameter")
        End Get
        Set(value As String)
            m_strProperty(652) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Root_Angle As String
        Get
            ' Untranslated slot 653 returns "Root Angle".
            Return LabelText(653, "Root_Angle")
        End Get
        Set(value As String)
            m_strProperty(653) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Root_and_Fit As String
        Get
            ' Slot 654 defaults to "Root and Fit".
            Return LabelText(654, "Root_and_Fit")
        End Get
        Set(value As String)
            m_strProperty(654) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Runout_Tolerance_ISO As String
        Get
            ' Slot 655 defaults to "Runout Tolerance ISO".
            Return LabelText(655, "Runout_Tolerance_ISO")
        End Get
        Set(value As String)
            m_strProperty(655) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property S_Safe_Material_Stress As String
        Get
            ' Untranslated slot 656 gives "S Safe Material Stress".
            Return LabelText(656, "S_Safe_Material_Stress")
        End Get
        Set(value As String)
            m_strProperty(656) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Series_Allowance As String
        Get
            ' Slot 657 defaults to "Series Allowance".
            Return LabelText(657, "Series_Allowance")
        End Get
        Set(value As String)
            m_strProperty(657) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Series_Tolerance As String
        Get
            ' Slot 658 defaults to "Series Tolerance".
            Return LabelText(658, "Series_Tolerance")
        End Get
        Set(value As String)
            m_strProperty(658) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Show_Line_of_Action As String
        Get
            ' Untranslated slot 659 returns "Show Line of Action".
            Return LabelText(659, "Show_Line_of_Action")
        End Get
        Set(value As String)
            m_strProperty(659) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Show_Minimum_Tooth_Thickness As String
        Get
            ' Slot 660 defaults to "Show Minimum Tooth Thickness".
            Return LabelText(660, "Show_Minimum_Tooth_Thickness")
        End Get
        Set(value As String)
            m_strProperty(660) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Show_Over_Under_Pins As String
        Get
            ' Slot 661 defaults to "Show Over Under Pins".
            Return LabelText(661, "Show_Over_Under_Pins")
        End Get
        Set(value As String)
            m_strProperty(661) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Show_Parabola As String
        Get
            ' Untranslated slot 662 gives "Show Parabola".
            Return LabelText(662, "Show_Parabola")
        End Get
        Set(value As String)
            m_strProperty(662) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Single_Enveloping_Worm As String
        Get
            ' Slot 663 defaults to "Single Enveloping Worm".
            Return LabelText(663, "Single_Enveloping_Worm")
        End Get
        Set(value As String)
            m_strProperty(663) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Single_Flank_Comp_Tol_T2T As String
        Get
            ' Slot 664 defaults to "Single Flank Comp Tol T2T".
            Return LabelText(664, "Single_Flank_Comp_Tol_T2T")
        End Get
        Set(value As String)
            m_strProperty(664) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Single_Flank_Comp_Tol_Total As String
        Get
            ' Untranslated slot 665 returns "Single Flank Comp Tol Total".
            Return LabelText(665, "Single_Flank_Comp_Tol_Total")
        End Get
        Set(value As String)
            m_strProperty(665) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Single_Pitch_Deviation_ISO As String
        Get
            ' Slot 666 defaults to "Single Pitch Deviation ISO".
            Return LabelText(666, "Single_Pitch_Deviation_ISO")
        End Get
        Set(value As String)
            m_strProperty(666) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Single_Pitch_Deviation_Tol As String
        Get
            ' Slot 667 defaults to "Single Pitch Deviation Tol".
            Return LabelText(667, "Single_Pitch_Deviation_Tol")
        End Get
        Set(value As String)
            m_strProperty(667) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Sizing As String
        Get
            ' Untranslated slot 668 gives "Sizing".
            Return LabelText(668, "Sizing")
        End Get
        Set(value As String)
            m_strProperty(668) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Space_Width As String
        Get
            ' Slot 669 defaults to "Space Width".
            Return LabelText(669, "Space_Width")
        End Get
        Set(value As String)
            m_strProperty(669) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Space_Width_Tooth_Thickness_Fit As String
        Get
            ' "Space_Width_Tooth_..." comes before "Space_Width_and_..." because an uppercase "T"
            ' sorts before a lowercase "a". Its default is "Space Width Tooth Thickness Fit".
            Return LabelText(670, "Space_Width_Tooth_Thickness_Fit")
        End Get
        Set(value As String)
            m_strProperty(670) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Space_Width_and_Tooth_Thickness As String
        Get
            ' Untranslated slot 671 returns "Space Width and Tooth Thickness".
            Return LabelText(671, "Space_Width_and_Tooth_Thickness")
        End Get
        Set(value As String)
            m_strProperty(671) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Spaces_to_Gage_Over As String
        Get
            ' Slot 672 defaults to "Spaces to Gage Over".
            Return LabelText(672, "Spaces_to_Gage_Over")
        End Get
        Set(value As String)
            m_strProperty(672) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Span_Measurement As String
        Get
            ' Slot 673 defaults to "Span Measurement".
            Return LabelText(673, "Span_Measurement")
        End Get
        Set(value As String)
            m_strProperty(673) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Spiral_Angle As String
        Get
            ' Untranslated slot 674 gives "Spiral Angle".
            Return LabelText(674, "Spiral_Angle")
        End Get
        Set(value As String)
            m_strProperty(674) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Spline_Diameters As String
        Get
            ' Slot 675 defaults to "Spline Diameters".
            Return LabelText(675, "Spline_Diameters")
        End Get
        Set(value As String)
            m_strProperty(675) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Spline_Standard As String
        Get
            ' Slot 676 defaults to "Spline Standard".
            Return LabelText(676, "Spline_Standard")
        End Get
        Set(value As String)
            m_strProperty(676) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Split_Taper_Bushing As String
        Get
            ' Untranslated slot 677 returns "Split Taper Bushing".
            Return LabelText(677, "Split_Taper_Bushing")
        End Get
        Set(value As String)
            m_strProperty(677) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Sprocket_Width As String
        Get
            ' Slot 678 defaults to "Sprocket Width".
            Return LabelText(678, "Sprocket_Width")
        End Get
        Set(value As String)
            m_strProperty(678) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Spur_Crowning As String
        Get
            ' Slot 679 defaults to "Spur Crowning".
            Return LabelText(679, "Spur_Crowning")
        End Get
        Set(value As String)
            m_strProperty(679) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property T_Torque_IN_LBS As String
        Get
            ' Untranslated slot 680 gives "T Torque IN LBS".
            Return LabelText(680, "T_Torque_IN_LBS")
        End Get
        Set(value As String)
            m_strProperty(680) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Taper_Bushing_Gear As String
        Get
            ' Slot 681 defaults to "Taper Bushing Gear".
            Return LabelText(681, "Taper_Bushing_Gear")
        End Get
        Set(value As String)
            m_strProperty(681) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Taper_Bushing_Pinion As String
        Get
            ' Slot 682 defaults to "Taper Bushing Pinion".
            Return LabelText(682, "Taper_Bushing_Pinion")
        End Get
        Set(value As String)
            m_strProperty(682) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Taper_Bushing_Wheel As String
        Get
            ' Untranslated slot 683 returns "Taper Bushing Wheel".
            Return LabelText(683, "Taper_Bushing_Wheel")
        End Get
        Set(value As String)
            m_strProperty(683) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Teeth_to_Gage_Over As String
        Get
            ' Slot 684 defaults to "Teeth to Gage Over".
            Return LabelText(684, "Teeth_to_Gage_Over")
        End Get
        Set(value As String)
            m_strProperty(684) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Tether As String
        Get
            ' Slot 685 defaults to "Tether".
            Return LabelText(685, "Tether")
        End Get
        Set(value As String)
            m_strProperty(685) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Thickness As String
        Get
            ' Untranslated slot 686 gives "Thickness".
            Return LabelText(686, "Thickness")
        End Get
        Set(value As String)
            m_strProperty(686) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Tolerance As String
        Get
            ' Slot 687 defaults to "Tolerance".
            Return LabelText(687, "Tolerance")
        End Get
        Set(value As String)
            m_strProperty(687) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Tolerance_Class As String
        Get
            ' Slot 688 defaults to "Tolerance Class".
            Return LabelText(688, "Tolerance_Class")
        End Get
        Set(value As String)
            m_strProperty(688) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Tolerance_Code As String
        Get
            ' Untranslated slot 689 returns "Tolerance Code".
            Return LabelText(689, "Tolerance_Code")
        End Get
        Set(value As String)
            m_strProperty(689) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Tolerance_Tooth_Thickness As String
        Get
            ' Slot 690 defaults to "Tolerance Tooth Thickness".
            Return LabelText(690, "Tolerance_Tooth_Thickness")
        End Get
        Set(value As String)
            m_strProperty(690) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Tooth_Alignment As String
        Get
            ' Slot 691 defaults to "Tooth Alignment".
            Return LabelText(691, "Tooth_Alignment")
        End Get
        Set(value As String)
            m_strProperty(691) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Tooth_Creation As String
        Get
            ' Untranslated slot 692 gives "Tooth Creation".
            Return LabelText(692, "Tooth_Creation")
        End Get
        Set(value As String)
            m_strProperty(692) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Tooth_Cut_Loft_Factor_Inside As String
        Get
            ' Slot 693 defaults to "Tooth Cut Loft Factor Inside".
            Return LabelText(693, "Tooth_Cut_Loft_Factor_Inside")
        End Get
        Set(value As String)
            m_strProperty(693) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Tooth_Cut_Loft_Factor_Outside As String
        Get
            ' Slot 694 defaults to "Tooth Cut Loft Factor Outside".
            Return LabelText(694, "Tooth_Cut_Loft_Factor_Outside")
        End Get
        Set(value As String)
            m_strProperty(694) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Tooth_Pattern_in_CAD As String
        Get
            ' Untranslated slot 695 returns "Tooth Pattern in CAD".
            Return LabelText(695, "Tooth_Pattern_in_CAD")
        End Get
        Set(value As String)
            m_strProperty(695) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Tooth_Thickness As String
        Get
            ' Slot 696 defaults to "Tooth Thickness".
            Return LabelText(696, "Tooth_Thickness")
        End Get
        Set(value As String)
            m_strProperty(696) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Tooth_Thickness_Area As String
        Get
            ' Slot 697 defaults to "Tooth Thickness Area".
            Return LabelText(697, "Tooth_Thickness_Area")
        End Get
        Set(value As String)
            m_strProperty(697) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Tooth_Thickness_PSI_Actual As String
        Get
            ' Untranslated slot 698 gives "Tooth Thickness PSI Actual".
            Return LabelText(698, "Tooth_Thickness_PSI_Actual")
        End Get
        Set(value As String)
            m_strProperty(698) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Tooth_Thickness_PSI_Capacity As String
        Get
            ' Slot 699 defaults to "Tooth Thickness PSI Capacity".
            Return LabelText(699, "Tooth_Thickness_PSI_Capacity")
        End Get
        Set(value As String)
            m_strProperty(699) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Tooth_Thickness_Tolerance As String
        Get
            ' Slot 700 defaults to "Tooth Thickness Tolerance".
            Return LabelText(700, "Tooth_Thickness_Tolerance")
        End Get
        Set(value As String)
            m_strProperty(700) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Tooth_Width As String
        Get
            ' "Tooth_Width" comes before "Tooth_to_Tooth_..." because an uppercase "W" sorts
            ' before a lowercase "t". Its default is "Tooth Width".
            Return LabelText(701, "Tooth_Width")
        End Get
        Set(value As String)
            m_strProperty(701) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Tooth_to_Tooth_Composite As String
        Get
            ' Slot 702 defaults to "Tooth to Tooth Composite".
            Return LabelText(702, "Tooth_to_Tooth_Composite")
        End Get
        Set(value As String)
            m_strProperty(702) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Tooth_to_Tooth_Radial_Composite_Deviation_ISO As String
        Get
            ' Untranslated slot 703 returns "Tooth to Tooth Radial Composite Deviation ISO", the
            ' longest default text in this part.
            Return LabelText(703, "Tooth_to_Tooth_Radial_Composite_Deviation_ISO")
        End Get
        Set(value As String)
            m_strProperty(703) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Total_Composite As String
        Get
            ' Slot 704 defaults to "Total Composite".
            Return LabelText(704, "Total_Composite")
        End Get
        Set(value As String)
            m_strProperty(704) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Total_Helix_Deviation_ISO As String
        Get
            ' Slot 705 defaults to "Total Helix Deviation ISO".
            Return LabelText(705, "Total_Helix_Deviation_ISO")
        End Get
        Set(value As String)
            m_strProperty(705) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Total_Profile_Deviation_ISO As String
        Get
            ' Untranslated slot 706 gives "Total Profile Deviation ISO".
            Return LabelText(706, "Total_Profile_Deviation_ISO")
        End Get
        Set(value As String)
            m_strProperty(706) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Total_Radial_Composite_Deviation_ISO As String
        Get
            ' Slot 707 defaults to "Total Radial Composite Deviation ISO".
            Return LabelText(707, "Total_Radial_Composite_Deviation_ISO")
        End Get
        Set(value As String)
            m_strProperty(707) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Type_of_Crowning As String
        Get
            ' Slot 708 defaults to "Type of Crowning".
            Return LabelText(708, "Type_of_Crowning")
        End Get
        Set(value As String)
            m_strProperty(708) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Type_of_Gage As String
        Get
            ' Untranslated slot 709 returns "Type of Gage".
            Return LabelText(709, "Type_of_Gage")
        End Get
        Set(value As String)
            m_strProperty(709) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Type_of_Loading As String
        Get
            ' Slot 710 defaults to "Type of Loading".
            Return LabelText(710, "Type_of_Loading")
        End Get
        Set(value As String)
            m_strProperty(710) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Type_of_Tangency As String
        Get
            ' Slot 711 defaults to "Type of Tangency".
            Return LabelText(711, "Type_of_Tangency")
        End Get
        Set(value As String)
            m_strProperty(711) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Undo As String
        Get
            ' Untranslated slot 712 gives "Undo".
            Return LabelText(712, "Undo")
        End Get
        Set(value As String)
            m_strProperty(712) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Units As String
        Get
            ' Slot 713 defaults to "Units".
            Return LabelText(713, "Units")
        End Get
        Set(value As String)
            m_strProperty(713) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Upper_Tooth_Thickness_Allowance As String
        Get
            ' Slot 714 defaults to "Upper Tooth Thickness Allowance".
            Return LabelText(714, "Upper_Tooth_Thickness_Allowance")
        End Get
        Set(value As String)
            m_strProperty(714) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property V_Pitch_Line_Velocity As String
        Get
            ' Untranslated slot 715 returns "V Pitch Line Velocity".
            Return LabelText(715, "V_Pitch_Line_Velocity")
        End Get
        Set(value As String)
            m_strProperty(715) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property WHEEL As String
        Get
            ' Slot 716 defaults to "WHEEL".
            Return LabelText(716, "WHEEL")
        End Get
        Set(value As String)
            m_strProperty(716) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property WORM As String
        Get
            ' Slot 717 defaults to "WORM".
            Return LabelText(717, "WORM")
        End Get
        Set(value As String)
            m_strProperty(717) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property W_Tooth_Safe_Load As String
        Get
            ' "W_Tooth_Safe_Load" comes after "WORM" because an uppercase "O" sorts before an
            ' underscore. Untranslated, it gives "W Tooth Safe Load".
            Return LabelText(718, "W_Tooth_Safe_Load")
        End Get
        Set(value As String)
            m_strProperty(718) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Web_Thickness As String
        Get
            ' Slot 719 defaults to "Web Thickness".
            Return LabelText(719, "Web_Thickness")
        End Get
        Set(value As String)
            m_strProperty(719) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Whole_Depth As String
        Get
            ' Slot 720 defaults to "Whole Depth".
            Return LabelText(720, "Whole_Depth")
        End Get
        Set(value As String)
            m_strProperty(720) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Worm_Length As String
        Get
            ' Untranslated slot 721 returns "Worm Length".
            Return LabelText(721, "Worm_Length")
        End Get
        Set(value As String)
            m_strProperty(721) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property Worm_Threads As String
        Get
            ' Slot 722 defaults to "Worm Threads".
            Return LabelText(722, "Worm_Threads")
        End Get
        Set(value As String)
            m_strProperty(722) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property anL_Load_Pressure_Angle As String
        Get
            ' Names that start with a lowercase letter sort after every name that starts with an
            ' uppercase one, so they fill the last slots from 723 on. This one defaults to "anL
            ' Load Pressure Angle".
            Return LabelText(723, "anL_Load_Pressure_Angle")
        End Get
        Set(value As String)
            m_strProperty(723) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property hF_Height_of_Lewis_Parabola As String
        Get
            ' Slot 724 defaults to "hF Height of Lewis Parabola".
            Return LabelText(724, "hF_Height_of_Lewis_Parabola")
        End Get
        Set(value As String)
            m_strProperty(724) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property oF_Minimum_Radius_of_Curvature As String
        Get
            ' Untranslated slot 725 gives "oF Minimum Radius of Curvature".
            Return LabelText(725, "oF_Minimum_Radius_of_Curvature")
        End Get
        Set(value As String)
            m_strProperty(725) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property r1 As String
        Get
            ' There is no underscore to replace, so slot 726 defaults to exactly "r1".
            Return LabelText(726, "r1")
        End Get
        Set(value As String)
            m_strProperty(726) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property r2 As String
        Get
            ' In the same way, slot 727 defaults to exactly "r2".
            Return LabelText(727, "r2")
        End Get
        Set(value As String)
            m_strProperty(727) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"), PropertyOrder(100), DescriptionAttribute("")>
    Property sF_Tooth_Thickness_at_Critical_Section As String
        Get
            ' Slot 728 is the last slot used here. Its default is "sF Tooth Thickness at Critical
            ' Section". Slots 729 to 750 are free for new labels. A new label past 750 needs
            ' intSlots raised first, or the index is out of range. GrowSlots then extends older
            ' files to match.
            Return LabelText(728, "sF_Tooth_Thickness_at_Critical_Section")
        End Get
        Set(value As String)
            ' As in every setter, the text is stored without its colons, and from then on it
            ' replaces the default for this label.
            m_strProperty(728) = Replace(value, ":", "")
        End Set
    End Property

End Class
