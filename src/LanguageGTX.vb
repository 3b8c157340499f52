Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports GearTrax.OrderedPropertyGrid

Partial Public Class LanguageGTX

    ''' <summary>
    ''' Shared slot table for the label overrides. This file uses slots 90 to 135 and never touches
    ''' slot 105. The array is declared without bounds, so it stays Nothing until it is sized
    ''' elsewhere. Until then, every getter and setter here throws NullReferenceException. It must
    ''' hold at least 136 slots before any label in this region is read or written.
    ''' </summary>
    Dim m_strProperty() As String


#Region "Gear (Property Sheet)"

    ''' <summary>
    ''' Every label in this region carries the same PropertyOrder(100), so this attribute puts them
    ''' in no order relative to one another. The empty description leaves the grid's help text blank
    ''' for each label.
    ''' </summary>
    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Working_Pressure_Angle_and_Roll_Angles As String
        Get
            ' Only Nothing counts as "no translation". Any other stored string, even one left
            ' empty after its colons were stripped, is returned as it is.
            If m_strProperty(90) IsNot Nothing Then
                Return m_strProperty(90)
            Else
                ' The default text is a literal copy of the property name with underscores turned
                ' into spaces, e.g. "Working Pressure Angle and Roll Angles". Renaming the
                ' property does not change this literal, so the two must be kept in step by hand.
                Return Replace("Working_Pressure_Angle_and_Roll_Angles", "_", " ")
            End If
        End Get

        Set(value As String)
            ' Every colon is removed, not only a trailing one. For example, "Pinion RPM:" is
            ' stored as "Pinion RPM" and "a:b" as "ab". Replace returns Nothing for an empty or
            ' Nothing value. So clearing the field in the grid stores Nothing, and the getter
            ' falls back to the default name again.
            m_strProperty(90) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Working_Pressure_Angle As String
        Get
            ' Each of these properties is Public by default, so the PropertyGrid reads it to show
            ' its value. Index 91 is therefore read as soon as the Language category is displayed,
            ' and the slot table must already be sized by then.
            If m_strProperty(91) IsNot Nothing Then
                Return m_strProperty(91)
            Else
                ' The fallback is "Working Pressure Angle", the first part of the slot 90 default.
                ' The two labels share no storage, so translating the combined heading leaves this
                ' shorter label on its default.
                Return Replace("Working_Pressure_Angle", "_", " ")
            End If
        End Get

        Set(value As String)
            ' Replace uses its default binary comparison here, so only the ASCII colon is removed.
            ' A full-width colon, as in "Angle：", is kept as typed and ends up in the stored
            ' label.
            m_strProperty(91) = Replace(value, ":", "")
        End Set
    End Property

    ''' <summary>
    ''' The default "Roll Angles at" ends in a preposition and has no trailing space. Nothing here
    ''' trims input, so any leading or trailing spaces in a translation are kept exactly as entered.
    ''' </summary>
    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Roll_Angles_at As String
        Get
            If m_strProperty(92) IsNot Nothing Then
                ' The stored text comes back untouched. Underscores are replaced only in the
                ' default literal, so a translation entered as "Roll_Angles" is shown with its
                ' underscore.
                Return m_strProperty(92)
            Else
                Return Replace("Roll_Angles_at", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(92) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Custom_Diameter As String
        Get
            If m_strProperty(93) IsNot Nothing Then
                Return m_strProperty(93)
            Else
                Return Replace("Custom_Diameter", "_", " ")
            End If
        End Get

        Set(value As String)
            ' Worked example: entering "Custom diameter (mm):" stores "Custom diameter (mm)".
            ' Entering "Custom: diameter" stores "Custom diameter", because the colon is removed
            ' wherever it sits in the text.
            m_strProperty(93) = Replace(value, ":", "")
        End Set
    End Property

    ''' <summary>
    ''' Getter and setter must use the same index, here 94. If only one were changed, an edit would
    ''' land in a slot that another label reads, and this label would never show it.
    ''' </summary>
    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property True_Involute_Form_Diameter As String
        Get
            If m_strProperty(94) IsNot Nothing Then
                Return m_strProperty(94)
            Else
                Return Replace("True_Involute_Form_Diameter", "_", " ")
            End If
        End Get

        Set(value As String)
            ' The setter only assigns the slot and raises no change notification, as with every
            ' setter in this region. Code that has already read this label keeps the old text
            ' until it reads the property again.
            m_strProperty(94) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property HPSTC As String
        Get
            ' Slots 90 to 104 map one-to-one onto consecutive labels in the order they are
            ' declared. HPSTC therefore sits at 95, between True_Involute_Form_Diameter at 94 and
            ' LPSTC at 96.
            If m_strProperty(95) IsNot Nothing Then
                Return m_strProperty(95)
            Else
                ' The name has no underscore, so Replace returns "HPSTC" unchanged and the call
                ' only keeps the pattern uniform. The same holds for LPSTC, Determination,
                ' Frequency, Recommended and Transverse.
                Return Replace("HPSTC", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(95) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property LPSTC As String
        Get
            If m_strProperty(96) IsNot Nothing Then
                Return m_strProperty(96)
            Else
                Return Replace("LPSTC", "_", " ")
            End If
        End Get

        Set(value As String)
            ' LPSTC writes slot 96, one past HPSTC. The two names differ by a single letter, so
            ' when one is copied to make the other, the index and both literals all have to be
            ' changed.
            m_strProperty(96) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Profile_Modification_BPL As String
        Get
            If m_strProperty(97) IsNot Nothing Then
                Return m_strProperty(97)
            Else
                ' The default keeps the suffix in capitals, as "Profile Modification BPL". Replace
                ' only swaps underscores for spaces and never changes case.
                Return Replace("Profile_Modification_BPL", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(97) = Replace(value, ":", "")
        End Set
    End Property

    ''' <summary>
    ''' The APL label uses slot 98, right after the BPL one at 97. A translation stored for one of
    ''' them has no effect on the other.
    ''' </summary>
    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Profile_Modification_APL As String
        Get
            If m_strProperty(98) IsNot Nothing Then
                Return m_strProperty(98)
            Else
                Return Replace("Profile_Modification_APL", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(98) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Operating_Diameter As String
        Get
            If m_strProperty(99) IsNot Nothing Then
                Return m_strProperty(99)
            Else
                Return Replace("Operating_Diameter", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(99) = Replace(value, ":", "")
        End Set
    End Property

    ''' <summary>
    ''' The slot index 100 here is unrelated to the PropertyOrder(100) value on every attribute.
    ''' Changing either one has no effect on the other.
    ''' </summary>
    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Determination As String
        Get
            If m_strProperty(100) IsNot Nothing Then
                Return m_strProperty(100)
            Else
                Return Replace("Determination", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(100) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Hunting_Mesh_Cycle As String
        Get
            If m_strProperty(101) IsNot Nothing Then
                Return m_strProperty(101)
            Else
                Return Replace("Hunting_Mesh_Cycle", "_", " ")
            End If
        End Get

        Set(value As String)
            ' A value that contains only spaces has no colon to remove, so it is stored as typed.
            ' Because it is not Nothing, it replaces "Hunting Mesh Cycle" with text that looks
            ' blank.
            m_strProperty(101) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Common_Factors As String
        Get
            If m_strProperty(102) IsNot Nothing Then
                Return m_strProperty(102)
            Else
                Return Replace("Common_Factors", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(102) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Pinion_RPM As String
        Get
            If m_strProperty(103) IsNot Nothing Then
                Return m_strProperty(103)
            Else
                ' Neither branch adds a colon. The setter strips any colon the user typed, so text
                ' stored through it comes back without a colon.
                Return Replace("Pinion_RPM", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(103) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Frequency As String
        Get
            If m_strProperty(104) IsNot Nothing Then
                Return m_strProperty(104)
            Else
                Return Replace("Frequency", "_", " ")
            End If
        End Get

        Set(value As String)
            ' Any length of text is accepted and stored in full, because the setter does no
            ' validation beyond removing colons.
            m_strProperty(104) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Center_Distance_Locked As String
        Get
            ' Slot 106 follows slot 104 directly, because index 105 is not used in this file. The
            ' slot number is what ties a stored translation to its label. Moving a label to
            ' another slot leaves any translation already stored under the old number unread.
            If m_strProperty(106) IsNot Nothing Then
                Return m_strProperty(106)
            Else
                ' This one keeps the full name, so its default is "Center Distance Locked", unlike
                ' the four center-distance labels that follow.
                Return Replace("Center_Distance_Locked", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(106) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Center_Distance_Actual As String
        Get
            If m_strProperty(107) IsNot Nothing Then
                Return m_strProperty(107)
            Else
                ' Unlike the property name, the default text drops the "Center_Distance_" prefix.
                ' The grid entry Center_Distance_Actual shows "Actual" until a translation is
                ' stored. The same holds for Extension, Extension_Backlash,
                ' Extension_Backlash_Arc_Minute and Standard below.
                Return Replace("Actual", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(107) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Center_Distance_Extension As String
        Get
            If m_strProperty(108) IsNot Nothing Then
                Return m_strProperty(108)
            Else
                ' Returns "Extension" on its own. The next slot's default, "Extension Backlash",
                ' begins with this word, but each slot is translated and stored separately.
                Return Replace("Extension", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(108) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Center_Distance_Extension_Backlash As String
        Get
            If m_strProperty(109) IsNot Nothing Then
                Return m_strProperty(109)
            Else
                ' The grid row is still named Center_Distance_Extension_Backlash, while its
                ' untranslated value reads "Extension Backlash". The prefix is dropped from the
                ' literal only.
                Return Replace("Extension_Backlash", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(109) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Center_Distance_Extension_Backlash_Arc_Minute As String
        Get
            If m_strProperty(110) IsNot Nothing Then
                Return m_strProperty(110)
            Else
                ' Falls back to "Extension Backlash Arc Minute", without the Center Distance
                ' prefix that the property name carries.
                Return Replace("Extension_Backlash_Arc_Minute", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(110) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Center_Distance_Standard As String
        Get
            If m_strProperty(111) IsNot Nothing Then
                Return m_strProperty(111)
            Else
                ' Returns the single word "Standard". Because the literal has no underscore, the
                ' Replace call leaves it unchanged.
                Return Replace("Standard", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(111) = Replace(value, ":", "")
        End Set
    End Property

    ''' <summary>
    ''' The continuation lines of this attribute are indented differently from most others. VB
    ''' ignores that indentation, so the grid metadata is the same as for every other label.
    ''' </summary>
    <CategoryAttribute("Language"),
      PropertyOrder(100),
      DescriptionAttribute("")>
    Property Start_of_Active_Profile As String
        Get
            If m_strProperty(112) IsNot Nothing Then
                Return m_strProperty(112)
            Else
                Return Replace("Start_of_Active_Profile", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(112) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Topping_Adjustment As String
        Get
            If m_strProperty(113) IsNot Nothing Then
                Return m_strProperty(113)
            Else
                ' Slot 113 is read and written only by this property. Its untranslated value reads
                ' "Topping Adjustment".
                Return Replace("Topping_Adjustment", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(113) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Top_Land As String
        Get
            If m_strProperty(114) IsNot Nothing Then
                Return m_strProperty(114)
            Else
                ' The fallback is "Top Land". Until a translation is stored in slot 114, the text
                ' is rebuilt from the literal on every read.
                Return Replace("Top_Land", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(114) = Replace(value, ":", "")
        End Set
    End Property

    ''' <summary>
    ''' Contact_Ratio at 115 and Contact_Ratio_Face at 118 are separate slots, with Approach_Length
    ''' and Recess_Length at 116 and 117 between them. Their defaults are likewise independent.
    ''' </summary>
    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Contact_Ratio As String
        Get
            If m_strProperty(115) IsNot Nothing Then
                Return m_strProperty(115)
            Else
                Return Replace("Contact_Ratio", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(115) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Approach_Length As String
        Get
            If m_strProperty(116) IsNot Nothing Then
                Return m_strProperty(116)
            Else
                ' Approach_Length and Recess_Length use adjacent slots, 116 and 117. Each falls
                ' back to its own two-word default.
                Return Replace("Approach_Length", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(116) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Recess_Length As String
        Get
            If m_strProperty(117) IsNot Nothing Then
                Return m_strProperty(117)
            Else
                Return Replace("Recess_Length", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(117) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Contact_Ratio_Face As String
        Get
            If m_strProperty(118) IsNot Nothing Then
                Return m_strProperty(118)
            Else
                Return Replace("Contact_Ratio_Face", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(118) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
      PropertyOrder(100),
      DescriptionAttribute("")>
    Property Active_Length_of As String
        Get
            If m_strProperty(119) IsNot Nothing Then
                Return m_strProperty(119)
            Else
                ' The default "Active Length of" ends with "of". Nothing in this property joins it
                ' to Line_of_Action in slot 120, so each label is stored and returned on its own.
                Return Replace("Active_Length_of", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(119) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
  PropertyOrder(100),
  DescriptionAttribute("")>
    Property Line_of_Action As String
        Get
            If m_strProperty(120) IsNot Nothing Then
                Return m_strProperty(120)
            Else
                ' Falls back to "Line of Action". The lowercase "of" is kept, because Replace does
                ' not change case.
                Return Replace("Line_of_Action", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(120) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Profile_Modification As String
        Get
            ' Slot 121 is a third profile-modification label, alongside the BPL and APL ones at 97
            ' and 98. Translating one of them leaves the others on their defaults.
            If m_strProperty(121) IsNot Nothing Then
                Return m_strProperty(121)
            Else
                Return Replace("Profile_Modification", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(121) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Modification_Above_Pitch_Line As String
        Get
            ' The Above and Below pitch-line labels are four slots apart, at 122 and 126. The
            ' type, amount and length labels sit between them at 123 to 125.
            If m_strProperty(122) IsNot Nothing Then
                Return m_strProperty(122)
            Else
                Return Replace("Modification_Above_Pitch_Line", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(122) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Type_of_Modification As String
        Get
            If m_strProperty(123) IsNot Nothing Then
                Return m_strProperty(123)
            Else
                Return Replace("Type_of_Modification", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(123) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Amount_of_Modification As String
        Get
            If m_strProperty(124) IsNot Nothing Then
                Return m_strProperty(124)
            Else
                ' Falls back to "Amount of Modification". The four "..._of_Modification" labels
                ' each have their own slot, from 123 to 127.
                Return Replace("Amount_of_Modification", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(124) = Replace(value, ":", "")
        End Set
    End Property

    ''' <summary>
    ''' Only the indentation of this attribute differs. Category, order and description are the same
    ''' as for the other labels.
    ''' </summary>
    <CategoryAttribute("Language"),
  PropertyOrder(100),
  DescriptionAttribute("")>
    Property Length_of_Modification As String
        Get
            If m_strProperty(125) IsNot Nothing Then
                Return m_strProperty(125)
            Else
                Return Replace("Length_of_Modification", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(125) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Modification_Below_Pitch_Line As String
        Get
            If m_strProperty(126) IsNot Nothing Then
                Return m_strProperty(126)
            Else
                Return Replace("Modification_Below_Pitch_Line", "_", " ")
            End If
        End Get

        Set(value As String)
            ' The setter writes slot 126, the same index the getter above reads. Keep the two in
            ' step if this label is ever moved.
            m_strProperty(126) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Diameter_of_Modification As String
        Get
            If m_strProperty(127) IsNot Nothing Then
                Return m_strProperty(127)
            Else
                Return Replace("Diameter_of_Modification", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(127) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Tooth_Tip_Radius As String
        Get
            If m_strProperty(128) IsNot Nothing Then
                Return m_strProperty(128)
            Else
                ' Falls back to "Tooth Tip Radius". A stored value that is an empty string is
                ' returned as it is, not replaced by this default.
                Return Replace("Tooth_Tip_Radius", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(128) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property AGMA_Fine_Pitch_Backlash As String
        Get
            If m_strProperty(129) IsNot Nothing Then
                Return m_strProperty(129)
            Else
                ' Falls back to "AGMA Fine Pitch Backlash". The Fine_Pitch label at slot 130 falls
                ' back to "Fine Pitch" and has separate storage.
                Return Replace("AGMA_Fine_Pitch_Backlash", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(129) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Fine_Pitch As String
        Get
            If m_strProperty(130) IsNot Nothing Then
                Return m_strProperty(130)
            Else
                Return Replace("Fine_Pitch", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(130) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Backlash_Designation As String
        Get
            If m_strProperty(131) IsNot Nothing Then
                Return m_strProperty(131)
            Else
                ' Slots 131 to 133 hold the backlash designation, recommended and range labels in
                ' declaration order.
                Return Replace("Backlash_Designation", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(131) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Recommended As String
        Get
            If m_strProperty(132) IsNot Nothing Then
                Return m_strProperty(132)
            Else
                ' "Recommended" has no underscore, so the Replace call returns the literal
                ' unchanged.
                Return Replace("Recommended", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(132) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Backlash_Range As String
        Get
            If m_strProperty(133) IsNot Nothing Then
                Return m_strProperty(133)
            Else
                ' Falls back to "Backlash Range". A translation containing underscores, such as
                ' "Backlash_Range", is shown with the underscores kept.
                Return Replace("Backlash_Range", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(133) = Replace(value, ":", "")
        End Set
    End Property

    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Tooth_Thickness_and_Hob_Protuberance As String
        Get
            If m_strProperty(134) IsNot Nothing Then
                Return m_strProperty(134)
            Else
                ' Like slot 90, this default joins two phrases with "and", giving "Tooth Thickness
                ' and Hob Protuberance". It is still one label in one slot.
                Return Replace("Tooth_Thickness_and_Hob_Protuberance", "_", " ")
            End If
        End Get

        Set(value As String)
            m_strProperty(134) = Replace(value, ":", "")
        End Set
    End Property

    ''' <summary>
    ''' Slot 135 is the highest index used here. A new label declared after this one would take slot
    ''' 136, and the table would then need at least 137 entries before that label is read.
    ''' </summary>
    <CategoryAttribute("Language"),
    PropertyOrder(100),
    DescriptionAttribute("")>
    Property Transverse As String
        Get
            If m_strProperty(135) IsNot Nothing Then
                Return m_strProperty(135)
            Else
                Return Replace("Transverse", "_", " ")
            End If
        End Get

        Set(value As String)
            ' As in every setter here, the index is not checked against the table length. A table
            ' with fewer than 136 entries raises IndexOutOfRangeException on a write as well as on
            ' a read.
            m_strProperty(135) = Replace(value, ":", "")
        End Set
    End Property

#End Region

End Class
