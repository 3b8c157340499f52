Imports System.ComponentModel
Imports GearTrax.OrderedPropertyGrid

Partial Public Class LanguageGTX

    ''' <summary>
    ''' Every caption in this file has order 100, so this value alone does not rank them against one
    ''' another in the property editor. The empty description leaves the editor's help area blank
    ''' for these entries.
    ''' </summary>
    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property mN_Load_Sharing_Factor As String
        Get
            ' Only Nothing selects the built-in text. An empty string counts as a translation, so
            ' a caption set to "" shows blank instead of falling back to English.
            If m_strProperty(360) Is Nothing Then
                ' Underscores in the built-in text become spaces. This text has none, so it is
                ' returned unchanged.
                Return Replace("mN = Load Sharing Factor", "_", " ")
            Else
                ' The stored text is returned exactly as it sits in slot 360. No underscore swap
                ' or trimming happens here, so whatever the setter kept is what the editor shows.
                Return m_strProperty(360)
            End If
        End Get
        Set(value As String)
            ' Every colon is removed, not only a trailing one. For example, "Load Sharing Factor:"
            ' becomes "Load Sharing Factor", and "Ratio 1:2" becomes "Ratio 12". Anything else is
            ' stored as entered, and the getter never turns underscores into spaces in a stored
            ' value, only in the built-in text.
            m_strProperty(360) = Replace(value, ":", "")
        End Set
    End Property

    ''' <summary>
    ''' Each caption owns one slot of m_strProperty, and the getter and setter below both use 361.
    ''' Through this file the slots run from 360 to 403, one per property, so all three uses in a
    ''' block must name the same index or two captions end up sharing a slot.
    ''' </summary>
    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property CV_Helic_Overlap_Factor As String
        Get
            ' This is a reference test for Nothing, so whitespace-only text such as " " counts as
            ' a stored translation and is shown as blanks. It does not fall back to the built-in
            ' caption.
            If m_strProperty(361) Is Nothing Then
                ' This literal has no underscores, so Replace returns it as written. The equals
                ' sign and the symbol before it are part of the caption text and are not added by
                ' the code.
                Return Replace("CV = Helic Overlap Factor", "_", " ")
            Else
                Return m_strProperty(361)
            End If
        End Get
        Set(value As String)
            ' If the editor writes back the text the getter returned, that text lands in slot 361.
            ' From then on the caption counts as translated even though it still reads in English.
            m_strProperty(361) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property mF_Axial_Contact_Ratio As String
        Get
            ' Slot 362 holds Nothing until its first set, so the editor shows "mF = Axial Contact
            ' Ratio". After setting "mF: Axial", it shows "mF Axial": the colon is gone and the
            ' space after it is kept.
            If m_strProperty(362) Is Nothing Then
                Return Replace("mF = Axial Contact Ratio", "_", " ")
            Else
                Return m_strProperty(362)
            End If
        End Get
        Set(value As String)
            m_strProperty(362) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property kF_Stress_Correction_Factor As String
        Get
            ' Letter case is never changed in either direction, so the lower-case k in kF and any
            ' casing in a translation are shown exactly as written.
            If m_strProperty(363) Is Nothing Then
                Return Replace("kF = Stress Correction Factor", "_", " ")
            Else
                Return m_strProperty(363)
            End If
        End Get
        Set(value As String)
            ' Because the strip runs on every assignment, any value stored through this setter
            ' holds no colon. A later read of slot 363 therefore returns colon-free text.
            m_strProperty(363) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Y_Tooth_Form_Factor As String
        Get
            If m_strProperty(364) Is Nothing Then
                ' The built-in text ends with "(calculated)", which the property name does not
                ' include. A translation replaces the whole string, so it must carry that note
                ' itself if the note is wanted.
                Return Replace("Y = Tooth Form Factor (calculated)", "_", " ")
            Else
                Return m_strProperty(364)
            End If
        End Get
        Set(value As String)
            ' Parentheses pass through the setter untouched, so a translation such as "Y = Facteur
            ' de forme (calculé)" is stored whole, note included.
            m_strProperty(364) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property J_Geometry_Factor_for_Bending_Strength As String
        Get
            ' The symbol J and its meaning share one string, so a translation replaces both at
            ' once. It must restate J for the symbol to stay visible.
            If m_strProperty(365) Is Nothing Then
                Return Replace("J = Geometry Factor for Bending Strength", "_", " ")
            Else
                Return m_strProperty(365)
            End If
        End Get
        Set(value As String)
            m_strProperty(365) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Use_minimum_tooth_thickness As String
        Get
            If m_strProperty(366) Is Nothing Then
                ' This built-in text is written with underscores, so the editor shows "Use minimum
                ' tooth thickness" until a translation is set.
                Return Replace("Use_minimum_tooth_thickness", "_", " ")
            Else
                Return m_strProperty(366)
            End If
        End Get
        Set(value As String)
            ' If the editor commits the default it displayed, this slot receives "Use minimum
            ' tooth thickness" with spaces. That text differs from the underscored literal above
            ' but looks the same on screen.
            m_strProperty(366) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Use_Alternalive_Sizing_Method As String
        Get
            If m_strProperty(367) Is Nothing Then
                ' The underscore swap gives "Use Alternalive Sizing Method", with the spelling
                ' exactly as written here.
                Return Replace("Use_Alternalive_Sizing_Method", "_", " ")
            Else
                Return m_strProperty(367)
            End If
        End Get
        Set(value As String)
            m_strProperty(367) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Use_cutter_tip_as_minimum_radius As String
        Get
            ' Unlike the two captions above, this literal already uses spaces, so the swap leaves
            ' it unchanged. Both styles reach the editor looking alike.
            If m_strProperty(368) Is Nothing Then
                Return Replace("Use cutter tip as minimum radius", "_", " ")
            Else
                Return m_strProperty(368)
            End If
        End Get
        Set(value As String)
            m_strProperty(368) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property u_Poisson_Ratio As String
        Get
            ' The apostrophe in "Poisson's" is neither an underscore nor a colon, so it survives
            ' both the getter and the setter.
            If m_strProperty(369) Is Nothing Then
                Return Replace("u = Poisson's Ratio", "_", " ")
            Else
                Return m_strProperty(369)
            End If
        End Get
        Set(value As String)
            ' For example, "u = Coefficient de Poisson" is stored unchanged, while "u: Poisson" is
            ' stored as "u Poisson".
            m_strProperty(369) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property E_Modulus_of_Elasticity As String
        Get
            If m_strProperty(370) Is Nothing Then
                ' Within this file, slot 370 is written only by the setter below. The getter reads
                ' it for the Nothing test and for the return.
                Return Replace("E = Modulus of Elasticity", "_", " ")
            Else
                Return m_strProperty(370)
            End If
        End Get
        Set(value As String)
            m_strProperty(370) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Cp_Elastic_Coefficient As String
        Get
            If m_strProperty(371) Is Nothing Then
                Return Replace("Cp = Elastic Coefficient", "_", " ")
            Else
                Return m_strProperty(371)
            End If
        End Get
        Set(value As String)
            ' Replace here matches the exact ":" character only. A full-width colon or any other
            ' look-alike character in a translation is kept.
            m_strProperty(371) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Wt_Transmitted_Tangential_Load As String
        Get
            If m_strProperty(372) Is Nothing Then
                ' The unit "LB" lives only in this caption string. A translation that leaves it
                ' out shows the label with no unit.
                Return Replace("Wt = Transmitted Tangential Load, LB", "_", " ")
            Else
                Return m_strProperty(372)
            End If
        End Get
        Set(value As String)
            ' A translation such as "Wt = Charge tangentielle, N" is stored as is. The unit shown
            ' then follows the translator's text, since nothing in this file holds the unit apart
            ' from the caption.
            m_strProperty(372) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Ko_Overload_Factor As String
        Get
            If m_strProperty(373) Is Nothing Then
                ' Ko and K in slot 383 begin alike but use separate slots, so translating one
                ' never changes the other.
                Return Replace("Ko = Overload Factor", "_", " ")
            Else
                Return m_strProperty(373)
            End If
        End Get
        Set(value As String)
            m_strProperty(373) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Kv_Dynamic_Factor As String
        Get
            If m_strProperty(374) Is Nothing Then
                Return Replace("Kv = Dynamic Factor", "_", " ")
            Else
                Return m_strProperty(374)
            End If
        End Get
        Set(value As String)
            ' Setting "Kv = Dynamic Factor:" stores "Kv = Dynamic Factor". The text then matches
            ' the built-in caption but sits in slot 374 as a translation, and the fallback is no
            ' longer used.
            m_strProperty(374) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Ks_Size_Factor As String
        Get
            If m_strProperty(375) Is Nothing Then
                ' The swap returns this literal unchanged. The same holds for every
                ' symbol-and-meaning caption in slots 360 through 389 except slots 366 and 367,
                ' whose literals are written with underscores.
                Return Replace("Ks = Size Factor", "_", " ")
            Else
                Return m_strProperty(375)
            End If
        End Get
        Set(value As String)
            m_strProperty(375) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Km_Load_Distribution_Factor As String
        Get
            If m_strProperty(376) Is Nothing Then
                Return Replace("Km = Load Distribution Factor", "_", " ")
            Else
                Return m_strProperty(376)
            End If
        End Get
        Set(value As String)
            m_strProperty(376) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Cf_Surface_Condition_Factor As String
        Get
            If m_strProperty(377) Is Nothing Then
                ' Slot 377 appears three times in this property: in the Nothing test, in the
                ' return and in the setter. All three must agree for a translation to round-trip.
                Return Replace("Cf = Surface Condition Factor", "_", " ")
            Else
                Return m_strProperty(377)
            End If
        End Get
        Set(value As String)
            m_strProperty(377) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property ZN_Stress_Cycle_Factor As String
        Get
            If m_strProperty(378) Is Nothing Then
                ' Nothing here parses the symbol before the equals sign. Upper-case ZN and
                ' lower-case symbols elsewhere are all plain text to this code.
                Return Replace("ZN = Stress Cycle Factor", "_", " ")
            Else
                Return m_strProperty(378)
            End If
        End Get
        Set(value As String)
            m_strProperty(378) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property CH_Hardness_Ratio_Factor As String
        Get
            If m_strProperty(379) Is Nothing Then
                Return Replace("CH = Hardness Ratio Factor", "_", " ")
            Else
                Return m_strProperty(379)
            End If
        End Get
        Set(value As String)
            m_strProperty(379) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property SH_Safety_Factor As String
        Get
            If m_strProperty(380) Is Nothing Then
                Return Replace("SH = Safety Factor", "_", " ")
            Else
                Return m_strProperty(380)
            End If
        End Get
        Set(value As String)
            ' For example, "SH = Factor de seguridad:" is stored as "SH = Factor de seguridad".
            m_strProperty(380) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property KT_Temperature_Factor As String
        Get
            If m_strProperty(381) Is Nothing Then
                Return Replace("KT = Temperature Factor", "_", " ")
            Else
                Return m_strProperty(381)
            End If
        End Get
        Set(value As String)
            m_strProperty(381) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property KR_Reliability_Factor As String
        Get
            If m_strProperty(382) Is Nothing Then
                Return Replace("KR = Reliability Factor", "_", " ")
            Else
                Return m_strProperty(382)
            End If
        End Get
        Set(value As String)
            m_strProperty(382) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property K_Contact_Load_Factor_PSI As String
        Get
            If m_strProperty(383) Is Nothing Then
                ' As with LB above, "PSI" is part of the caption text, so a translation has to
                ' restate it.
                Return Replace("K = Contact Load Factor PSI", "_", " ")
            Else
                Return m_strProperty(383)
            End If
        End Get
        Set(value As String)
            m_strProperty(383) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property CG_Gear_Ratio_Factor As String
        Get
            If m_strProperty(384) Is Nothing Then
                Return Replace("CG = Gear Ratio Factor", "_", " ")
            Else
                Return m_strProperty(384)
            End If
        End Get
        Set(value As String)
            m_strProperty(384) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Lmin_Face_Width_of_Narrowest_Member As String
        Get
            If m_strProperty(385) Is Nothing Then
                Return Replace("Lmin = Face Width of Narrowest Member", "_", " ")
            Else
                Return m_strProperty(385)
            End If
        End Get
        Set(value As String)
            m_strProperty(385) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property I_Geometry_Factor_for_Pitting_Resistance As String
        Get
            If m_strProperty(386) Is Nothing Then
                Return Replace("I = Geometry Factor for Pitting Resistance", "_", " ")
            Else
                Return m_strProperty(386)
            End If
        End Get
        Set(value As String)
            m_strProperty(386) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Kac_Allowable_Contact_Load_Factor_PSI As String
        Get
            If m_strProperty(387) Is Nothing Then
                ' Kac and K in slot 383 both end in PSI, and each string carries its own copy of
                ' the unit. Restating the unit in one translation does not carry over to the
                ' other.
                Return Replace("Kac = Allowable Contact Load Factor PSI", "_", " ")
            Else
                Return m_strProperty(387)
            End If
        End Get
        Set(value As String)
            m_strProperty(387) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property sc_Contact_Stress_PSI_Actual As String
        Get
            If m_strProperty(388) Is Nothing Then
                Return Replace("sc = Contact Stress PSI Actual", "_", " ")
            Else
                Return m_strProperty(388)
            End If
        End Get
        Set(value As String)
            m_strProperty(388) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property sac_Contact_Stress_PSI_Allowable As String
        Get
            If m_strProperty(389) Is Nothing Then
                ' This caption differs from slot 388's only in the last word, Allowable against
                ' Actual. The two slots are independent, so each needs its own translation.
                Return Replace("sac = Contact Stress PSI Allowable", "_", " ")
            Else
                Return m_strProperty(389)
            End If
        End Get
        Set(value As String)
            m_strProperty(389) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property GoNotGoGage As String
        Get
            If m_strProperty(390) Is Nothing Then
                ' The slash survives both steps, because only underscores change in the built-in
                ' text and only colons are stripped on set.
                Return Replace("Go/NotGo Gage", "_", " ")
            Else
                Return m_strProperty(390)
            End If
        End Get
        Set(value As String)
            m_strProperty(390) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property For_Helical_Gear As String
        Get
            If m_strProperty(391) Is Nothing Then
                ' The swap turns this literal into "For Helical Gear", so the editor shows spaces
                ' even though the source text is underscored.
                Return Replace("For_Helical_Gear", "_", " ")
            Else
                Return m_strProperty(391)
            End If
        End Get
        Set(value As String)
            m_strProperty(391) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Legacy_GearTrax As String
        Get
            If m_strProperty(392) Is Nothing Then
                ' This literal already holds a space and no underscores, so Replace returns it
                ' unchanged. It can be translated like any other caption.
                Return Replace("Legacy GearTrax", "_", " ")
            Else
                Return m_strProperty(392)
            End If
        End Get
        Set(value As String)
            m_strProperty(392) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Ball_Diameter As String
        Get
            If m_strProperty(393) Is Nothing Then
                ' The editor shows "Ball Diameter" by default. The same underscore swap gives
                ' "Over 2 Balls", "Wheel Measurement" and "Image Quality" for the captions that
                ' follow.
                Return Replace("Ball_Diameter", "_", " ")
            Else
                Return m_strProperty(393)
            End If
        End Get
        Set(value As String)
            m_strProperty(393) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Over_2_Balls As String
        Get
            If m_strProperty(394) Is Nothing Then
                Return Replace("Over_2_Balls", "_", " ")
            Else
                Return m_strProperty(394)
            End If
        End Get
        Set(value As String)
            m_strProperty(394) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Wheel_Measurement As String
        Get
            If m_strProperty(395) Is Nothing Then
                Return Replace("Wheel_Measurement", "_", " ")
            Else
                Return m_strProperty(395)
            End If
        End Get
        Set(value As String)
            m_strProperty(395) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Image_Quality As String
        Get
            If m_strProperty(396) Is Nothing Then
                Return Replace("Image_Quality", "_", " ")
            Else
                Return m_strProperty(396)
            End If
        End Get
        Set(value As String)
            m_strProperty(396) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Notes As String
        Get
            If m_strProperty(397) Is Nothing Then
                ' The built-in text is the singular "Note" even though the property is named
                ' Notes, so the editor shows "Note" until a translation is set.
                Return Replace("Note", "_", " ")
            Else
                Return m_strProperty(397)
            End If
        End Get
        Set(value As String)
            ' Setting "Notes:" stores "Notes". A translation can thus supply the plural while the
            ' built-in text stays "Note".
            m_strProperty(397) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Ring_Gear As String
        Get
            If m_strProperty(398) Is Nothing Then
                ' The editor shows "Ring Gear", and later "Shrinkage Rate" and "Spur Gear Mode",
                ' by the same underscore swap.
                Return Replace("Ring_Gear", "_", " ")
            Else
                Return m_strProperty(398)
            End If
        End Get
        Set(value As String)
            m_strProperty(398) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Planet As String
        Get
            If m_strProperty(399) Is Nothing Then
                ' The literal "Planet" has no underscore, so Replace returns it unchanged.
                Return Replace("Planet", "_", " ")
            Else
                Return m_strProperty(399)
            End If
        End Get
        Set(value As String)
            m_strProperty(399) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Shrinkage_Rate As String
        Get
            If m_strProperty(400) Is Nothing Then
                Return Replace("Shrinkage_Rate", "_", " ")
            Else
                Return m_strProperty(400)
            End If
        End Get
        Set(value As String)
            m_strProperty(400) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Spur_Gear_Mode As String
        Get
            If m_strProperty(401) Is Nothing Then
                ' The swap gives "Spur Gear Mode". A stored translation is shown exactly as typed,
                ' with no such swap.
                Return Replace("Spur_Gear_Mode", "_", " ")
            Else
                Return m_strProperty(401)
            End If
        End Get
        Set(value As String)
            m_strProperty(401) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Planetary As String
        Get
            If m_strProperty(402) Is Nothing Then
                ' This property and Planet both default to "Planet" but are stored in separate
                ' slots, 402 and 399. Translating one leaves the other on its built-in text, so
                ' the two can differ once either is set.
                Return Replace("Planet", "_", " ")
            Else
                Return m_strProperty(402)
            End If
        End Get
        Set(value As String)
            ' Setting this property to "Planetary" makes it differ from Planet. Reading Planet
            ' still gives "Planet" from its own fallback in slot 399.
            m_strProperty(402) = Replace(value, ":", "")
        End Set
    End Property

    <Category("Language")>
    <PropertyOrder(100)>
    <Description("")>
    Public Property Sun As String
        Get
            If m_strProperty(403) Is Nothing Then
                ' Slot 403 closes the run that began at 360. The literal "Sun" has no underscore
                ' and is returned unchanged.
                Return Replace("Sun", "_", " ")
            Else
                Return m_strProperty(403)
            End If
        End Get
        Set(value As String)
            ' The setter keeps no record of the earlier value. The new text, minus colons, simply
            ' replaces whatever slot 403 held, including a previous translation.
            m_strProperty(403) = Replace(value, ":", "")
        End Set
    End Property

End Class
