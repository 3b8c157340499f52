Partial Public Class LanguageGTX

#Region "Language Properties"

    ''' <summary>
    ''' Each property in this region reads and writes one fixed slot of the shared m_strProperty
    ''' array. Planet_1 uses slot 404, and the properties below follow in order up to 419, then
    ''' Hub_Chamfer uses 450. A property's getter and setter must name the same slot. If they
    ''' differ, a stored caption is never read back, and another property's text is overwritten
    ''' instead.
    ''' </summary>
    <System.ComponentModel.Category("Language"),
    OrderedPropertyGrid.PropertyOrder(100),
    System.ComponentModel.Description("")>
    Public Property Planet_1() As String
        Get
            ' Nothing means no caption was stored for this slot. The caption then falls back to
            ' the property's own name with underscores turned into spaces, here "Planet 1". An
            ' empty string is not Nothing and is returned as it is, giving a blank caption.
            If m_strProperty(404) Is Nothing Then
                Planet_1 = Replace("Planet_1", "_", " ")
            Else
                ' Assigning to the property's own name inside Get sets the value the getter
                ' returns. There is no Return statement, so whichever branch ran last decides the
                ' result.
                Planet_1 = m_strProperty(404)
            End If
        End Get
        Set(value As String)
            ' Colons are removed from every stored caption, so "Planet 1:" is kept as "Planet 1".
            ' Any colon shown next to the caption has to be added where it is displayed. Every
            ' setter in this region follows the same rule.
            m_strProperty(404) = Replace(value, ":", "")
        End Set
    End Property

    ''' <summary>
    ''' Every property here carries the same PropertyOrder value of 100 and an empty Description.
    ''' That value alone gives them no distinct position relative to one another.
    ''' </summary>
    <System.ComponentModel.Category("Language"),
    OrderedPropertyGrid.PropertyOrder(100),
    System.ComponentModel.Description("")>
    Public Property Planet_2() As String
        Get
            If m_strProperty(405) Is Nothing Then
                ' The same fallback rule as Planet_1 applies here, so "Planet_2" becomes "Planet
                ' 2".
                Planet_2 = Replace("Planet_2", "_", " ")
            Else
                Planet_2 = m_strProperty(405)
            End If
        End Get
        Set(value As String)
            ' Colons are stripped before storing, so a value such as "Planet: 2" is kept as
            ' "Planet 2".
            m_strProperty(405) = Replace(value, ":", "")
        End Set
    End Property

    <System.ComponentModel.Category("Language"),
    OrderedPropertyGrid.PropertyOrder(100),
    System.ComponentModel.Description("")>
    Public Property Ring() As String
        Get
            If m_strProperty(406) Is Nothing Then
                ' "Ring" has no underscore, so Replace leaves it unchanged and the fallback
                ' caption is simply "Ring".
                Ring = Replace("Ring", "_", " ")
            Else
                Ring = m_strProperty(406)
            End If
        End Get
        Set(value As String)
            m_strProperty(406) = Replace(value, ":", "")
        End Set
    End Property

    <System.ComponentModel.Category("Language"),
    OrderedPropertyGrid.PropertyOrder(100),
    System.ComponentModel.Description("")>
    Public Property Ring_Plus() As String
        Get
            If m_strProperty(407) Is Nothing Then
                ' In the fallback the underscore is the only character changed, giving "Ring
                ' Plus".
                Ring_Plus = Replace("Ring_Plus", "_", " ")
            Else
                Ring_Plus = m_strProperty(407)
            End If
        End Get
        Set(value As String)
            m_strProperty(407) = Replace(value, ":", "")
        End Set
    End Property

    <System.ComponentModel.Category("Language"),
    OrderedPropertyGrid.PropertyOrder(100),
    System.ComponentModel.Description("")>
    Public Property Number_of_Planets() As String
        Get
            If m_strProperty(408) Is Nothing Then
                ' Replace changes every underscore, not just the first, so "Number_of_Planets"
                ' turns into "Number of Planets".
                Number_of_Planets = Replace("Number_of_Planets", "_", " ")
            Else
                Number_of_Planets = m_strProperty(408)
            End If
        End Get
        Set(value As String)
            m_strProperty(408) = Replace(value, ":", "")
        End Set
    End Property

    <System.ComponentModel.Category("Language"),
    OrderedPropertyGrid.PropertyOrder(100),
    System.ComponentModel.Description("")>
    Public Property Max_Number_of_Teeth() As String
        Get
            If m_strProperty(409) Is Nothing Then
                ' Three underscores become three spaces, giving "Max Number of Teeth".
                Max_Number_of_Teeth = Replace("Max_Number_of_Teeth", "_", " ")
            Else
                Max_Number_of_Teeth = m_strProperty(409)
            End If
        End Get
        Set(value As String)
            m_strProperty(409) = Replace(value, ":", "")
        End Set
    End Property

    <System.ComponentModel.Category("Language"),
    OrderedPropertyGrid.PropertyOrder(100),
    System.ComponentModel.Description("")>
    Public Property Type_of_Set() As String
        Get
            ' Slot 410 belongs to Type_of_Set alone. Writing it from any other property would
            ' change this caption as well.
            If m_strProperty(410) Is Nothing Then
                Type_of_Set = Replace("Type_of_Set", "_", " ")
            Else
                Type_of_Set = m_strProperty(410)
            End If
        End Get
        Set(value As String)
            ' A value made only of colons, such as "::", has nothing left after the colons are
            ' removed, so no visible caption text is kept for this slot.
            m_strProperty(410) = Replace(value, ":", "")
        End Set
    End Property

    <System.ComponentModel.Category("Language"),
    OrderedPropertyGrid.PropertyOrder(100),
    System.ComponentModel.Description("")>
    Public Property Normal_Maximum() As String
        Get
            If m_strProperty(411) Is Nothing Then
                Normal_Maximum = Replace("Normal_Maximum", "_", " ")
            Else
                Normal_Maximum = m_strProperty(411)
            End If
        End Get
        Set(value As String)
            m_strProperty(411) = Replace(value, ":", "")
        End Set
    End Property

    <System.ComponentModel.Category("Language"),
    OrderedPropertyGrid.PropertyOrder(100),
    System.ComponentModel.Description("")>
    Public Property Visible() As String
        Get
            If m_strProperty(412) Is Nothing Then
                ' Like its neighbours, Visible returns a String: the text stored in slot 412, or
                ' "Visible" when nothing was stored there.
                Visible = Replace("Visible", "_", " ")
            Else
                Visible = m_strProperty(412)
            End If
        End Get
        Set(value As String)
            m_strProperty(412) = Replace(value, ":", "")
        End Set
    End Property

    <System.ComponentModel.Category("Language"),
    OrderedPropertyGrid.PropertyOrder(100),
    System.ComponentModel.Description("")>
    Public Property Save_Language() As String
        Get
            If m_strProperty(413) Is Nothing Then
                ' The fallback caption is "Save Language".
                Save_Language = Replace("Save_Language", "_", " ")
            Else
                Save_Language = m_strProperty(413)
            End If
        End Get
        Set(value As String)
            m_strProperty(413) = Replace(value, ":", "")
        End Set
    End Property

    <System.ComponentModel.Category("Language"),
    OrderedPropertyGrid.PropertyOrder(100),
    System.ComponentModel.Description("")>
    Public Property Save_Color_Font_Style() As String
        Get
            If m_strProperty(414) Is Nothing Then
                ' Three underscores give the fallback "Save Color Font Style".
                Save_Color_Font_Style = Replace("Save_Color_Font_Style", "_", " ")
            Else
                Save_Color_Font_Style = m_strProperty(414)
            End If
        End Get
        Set(value As String)
            m_strProperty(414) = Replace(value, ":", "")
        End Set
    End Property

    <System.ComponentModel.Category("Language"),
    OrderedPropertyGrid.PropertyOrder(100),
    System.ComponentModel.Description("")>
    Public Property Load_Color_Font_Style() As String
        Get
            If m_strProperty(415) Is Nothing Then
                ' The Load caption uses slot 415, the one right after its Save counterpart in 414.
                ' The two stay separate, so changing one never changes the other.
                Load_Color_Font_Style = Replace("Load_Color_Font_Style", "_", " ")
            Else
                Load_Color_Font_Style = m_strProperty(415)
            End If
        End Get
        Set(value As String)
            m_strProperty(415) = Replace(value, ":", "")
        End Set
    End Property

    <System.ComponentModel.Category("Language"),
    OrderedPropertyGrid.PropertyOrder(100),
    System.ComponentModel.Description("")>
    Public Property Manufacturing_Method_Bevel() As String
        Get
            ' The getter and setter both use slot 416, so once a caption is stored it replaces the
            ' shortened fallback text for good.
            If m_strProperty(416) Is Nothing Then
                ' The fallback text leaves out the "_Bevel" part of the property name and reads
                ' "Manufacturing Method".
                Manufacturing_Method_Bevel = Replace("Manufacturing_Method", "_", " ")
            Else
                Manufacturing_Method_Bevel = m_strProperty(416)
            End If
        End Get
        Set(value As String)
            ' The stored caption for this slot may be any text once its colons are removed. It
            ' does not have to match the fallback wording.
            m_strProperty(416) = Replace(value, ":", "")
        End Set
    End Property

    <System.ComponentModel.Category("Language"),
    OrderedPropertyGrid.PropertyOrder(100),
    System.ComponentModel.Description("")>
    Public Property Chordal_Measurement_at_Pitch_Diameter() As String
        Get
            If m_strProperty(417) Is Nothing Then
                ' The longest fallback in the region works the same way: five underscores become
                ' spaces, giving "Chordal Measurement at Pitch Diameter".
                Chordal_Measurement_at_Pitch_Diameter = Replace("Chordal_Measurement_at_Pitch_Diameter", "_", " ")
            Else
                Chordal_Measurement_at_Pitch_Diameter = m_strProperty(417)
            End If
        End Get
        Set(value As String)
            m_strProperty(417) = Replace(value, ":", "")
        End Set
    End Property

    <System.ComponentModel.Category("Language"),
    OrderedPropertyGrid.PropertyOrder(100),
    System.ComponentModel.Description("")>
    Public Property Hub_Diameter() As String
        Get
            If m_strProperty(418) Is Nothing Then
                ' The fallback caption is "Hub Diameter".
                Hub_Diameter = Replace("Hub_Diameter", "_", " ")
            Else
                Hub_Diameter = m_strProperty(418)
            End If
        End Get
        Set(value As String)
            m_strProperty(418) = Replace(value, ":", "")
        End Set
    End Property

    <System.ComponentModel.Category("Language"),
    OrderedPropertyGrid.PropertyOrder(100),
    System.ComponentModel.Description("")>
    Public Property Hub_Projection() As String
        Get
            If m_strProperty(419) Is Nothing Then
                ' The fallback caption is "Hub Projection". This is the last property in the
                ' contiguous run of slots that began at 404.
                Hub_Projection = Replace("Hub_Projection", "_", " ")
            Else
                Hub_Projection = m_strProperty(419)
            End If
        End Get
        Set(value As String)
            m_strProperty(419) = Replace(value, ":", "")
        End Set
    End Property

    <System.ComponentModel.Category("Language"),
    OrderedPropertyGrid.PropertyOrder(100),
    System.ComponentModel.Description("")>
    Public Property Hub_Chamfer() As String
        Get
            ' This property jumps from slot 419 to 450, so it sets the minimum array size.
            If m_strProperty(450) Is Nothing Then
                ' The fallback caption is "Hub Chamfer".
                Hub_Chamfer = Replace("Hub_Chamfer", "_", " ")
            Else
                Hub_Chamfer = m_strProperty(450)
            End If
        End Get
        Set(value As String)
            ' The setter writes slot 450, the same slot the getter checks, so a stored caption
            ' replaces the "Hub Chamfer" fallback.
            m_strProperty(450) = Replace(value, ":", "")
        End Set
    End Property

#End Region

End Class
