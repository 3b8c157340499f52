''' <summary>
''' The spur expansion panels opened by the side buttons of the spur screen: balance, inspection,
''' centre distance, contact ratio, hunting mesh, operating diameters, pressure angle, pitting
''' resistance, true involute form and topping. Each is laid out like its siblings (title centred
''' over the panel, PINION and GEAR column titles, then one row per property with its label at
''' the left) into its own collection. Pinion boxes bind objSpurGear1, gear boxes objSpurGear2 and
''' mesh boxes objAPSpurGear2, each with the property named by PropertyName.
''' </summary>
Partial Module CreateControls

    ''' <summary>Left of the pinion column of a spur panel; the gear column is columnSpacingX right of it.</summary>
    Private Function SpurPanelPinionX() As Short
        Return CShort(intFormWidthStandard(1) + 150)
    End Function

    ''' <summary>The caption of language entry strName, or the name with spaces when there is none.</summary>
    Private Function SpurPanelText(ByVal strName As String) As String
        Dim p As System.Reflection.PropertyInfo = GetType(LanguageGTX).GetProperty(strName, System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance)
        If p IsNot Nothing AndAlso p.PropertyType Is GetType(String) AndAlso p.GetIndexParameters().Length = 0 Then
            Dim strText As String = CStr(p.GetValue(objOptions.Language))
            If strText <> "" Then Return strText
        End If
        Return Replace(strName, "_", " ")
    End Function

    ''' <summary>Empties the panel and puts its title and the PINION/GEAR column titles in it.</summary>
    Private Sub SpurPanelStart(ByVal col As Collection, ByVal strTitle As String, ByVal blnColumns As Boolean)
        col.Clear()
        Dim lblTitle As New LabelKC
        col.Add(lblTitle)
        lblTitle.Text = SpurPanelText(strTitle)
        lblTitle.PropertyName = strTitle
        lblTitle.Left = intFormWidthStandard(1) + CShort(intFormWidthStandard(2) - intFormWidthStandard(1)) / 2 - 10
        lblTitle.Top = 40
        lblTitle.FontSize = 16
        lblTitle.Text_Alignment = TextAlignment.Center
        lblTitle.VisibleEnabledOnExpandedOnly = True

        columnY = 80
        If blnColumns Then
            Dim lblPinion As New LabelKC
            col.Add(lblPinion)
            lblPinion.Text = objOptions.Language.PINION.ToString
            lblPinion.PropertyName = "PINION"
            lblPinion.Left = SpurPanelPinionX() + defaultWidth / 2
            lblPinion.Top = columnY
            lblPinion.FontSize = 14
            lblPinion.Text_Alignment = TextAlignment.Center

            Dim lblGear As New LabelKC
            col.Add(lblGear)
            lblGear.Text = objOptions.Language.GEAR.ToString
            lblGear.PropertyName = "GEAR"
            lblGear.Left = SpurPanelPinionX() + columnSpacingX + defaultWidth / 2
            lblGear.Top = columnY
            lblGear.FontSize = 14
            lblGear.Text_Alignment = TextAlignment.Center
            columnY += columnSpacingY
        End If
    End Sub

    ''' <summary>The row label at the left of the current row.</summary>
    Private Sub SpurPanelLabel(ByVal col As Collection, ByVal strLabel As String)
        Dim lblRow As New LabelKC
        col.Add(lblRow)
        lblRow.Text = SpurPanelText(strLabel) & ":"
        lblRow.PropertyName = strLabel
        lblRow.Left = SpurPanelPinionX() - 150
        lblRow.Top = columnY + 3
    End Sub

    ''' <summary>A value box at Left on the current row, bound to objComponent.</summary>
    Private Function SpurPanelBox(ByVal col As Collection, ByVal intLeft As Short, ByVal objComponent As Object, ByVal myPGB As PinionGearBoth, ByVal strProperty As String, ByVal blnReadOnly As Boolean) As TextBoxKC
        Dim txtBox As New TextBoxKC
        col.Add(txtBox)
        With txtBox
            .IsReadOnly = blnReadOnly
            .Text = ""
            .Top = columnY
            .Left = intLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objComponent)
            .ForPinionGearBoth = myPGB
            .PropertyName = strProperty
        End With
        Return txtBox
    End Function

    ''' <summary>A row of a pinion box and a gear box for the same Spur property.</summary>
    Private Sub SpurPanelPairRow(ByVal col As Collection, ByVal strLabel As String, ByVal strProperty As String, ByVal blnReadOnly As Boolean)
        SpurPanelLabel(col, strLabel)
        SpurPanelBox(col, SpurPanelPinionX(), objSpurGear1, PinionGearBoth.Pinion, strProperty, blnReadOnly)
        SpurPanelBox(col, SpurPanelPinionX() + columnSpacingX, objSpurGear2, PinionGearBoth.Gear, strProperty, blnReadOnly)
        columnY += columnSpacingY
    End Sub

    ''' <summary>A row with one box for a property of the mesh (objAPSpurGear2).</summary>
    Private Sub SpurPanelMeshRow(ByVal col As Collection, ByVal strLabel As String, ByVal strProperty As String, ByVal blnReadOnly As Boolean)
        SpurPanelLabel(col, strLabel)
        SpurPanelBox(col, SpurPanelPinionX(), objAPSpurGear2, PinionGearBoth.Neither, strProperty, blnReadOnly)
        columnY += columnSpacingY
    End Sub

    ''' <summary>A row of two mesh properties, the first under PINION and the second under GEAR.</summary>
    Private Sub SpurPanelMeshPairRow(ByVal col As Collection, ByVal strLabel As String, ByVal strPinionProperty As String, ByVal strGearProperty As String)
        SpurPanelLabel(col, strLabel)
        SpurPanelBox(col, SpurPanelPinionX(), objAPSpurGear2, PinionGearBoth.Pinion, strPinionProperty, True)
        SpurPanelBox(col, SpurPanelPinionX() + columnSpacingX, objAPSpurGear2, PinionGearBoth.Gear, strGearProperty, True)
        columnY += columnSpacingY
    End Sub

    ''' <summary>
    ''' Balance of the addendum modification between pinion and gear: the balance rule, the Auto
    ''' Adjust button that applies it, the slider that shares the coefficients by hand, and the
    ''' resulting coefficients and modifications.
    ''' </summary>
    Public Sub CreateControlsSpurBalance()
        SpurPanelStart(colSpurExpBalance, "Balance", False)

        SpurPanelLabel(colSpurExpBalance, "Balance")
        Dim cboBalance As New ComboBoxKC
        colSpurExpBalance.Add(cboBalance)
        With cboBalance
            .Left = SpurPanelPinionX()
            .Top = columnY
            .Width = defaultWidth + columnSpacingX
            .Height = defaultHeight
            .Items.Clear()
            For Each el In System.Enum.GetValues(GetType(AssyPosition.Balance))
                .Items.Add(el)
            Next
            .Text = objAPSpurGear2.SpurBalance.ToString
            .Components.Add(objAPSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Neither
            .PropertyName = "SpurBalance"
            .FontStyle = FontStyle.Regular
        End With
        columnY += columnSpacingY + 5

        Dim btnAutoAdjust As New ButtonImgKC
        colSpurExpBalance.Add(btnAutoAdjust)
        With btnAutoAdjust
            .Text = "Auto Adjust"
            .Left = SpurPanelPinionX()
            .Top = columnY
            .Width = defaultWidth + columnSpacingX
            .Height = defaultHeight + 4
            .FontStyle = FontStyle.Regular
            .UniqueName = "btnAutoAdjust"
        End With
        columnY += columnSpacingY * 2

        colSpurExpBalance.Add(slrSpurBalance)
        With slrSpurBalance
            .UniqueName = "slrSpurBalance"
            .ForeColor = System.Drawing.Color.LightSteelBlue
            .SliderColor = System.Drawing.Color.DodgerBlue
            .Left = SpurPanelPinionX() - 150
            .Top = columnY
            .Width = 150 + defaultWidth + columnSpacingX
            .Height = 25
        End With
        columnY += columnSpacingY * 2

        Dim lblPinion As New LabelKC
        colSpurExpBalance.Add(lblPinion)
        lblPinion.Text = objOptions.Language.PINION.ToString
        lblPinion.PropertyName = "PINION"
        lblPinion.Left = SpurPanelPinionX() + defaultWidth / 2
        lblPinion.Top = columnY
        lblPinion.FontSize = 14
        lblPinion.Text_Alignment = TextAlignment.Center
        Dim lblGear As New LabelKC
        colSpurExpBalance.Add(lblGear)
        lblGear.Text = objOptions.Language.GEAR.ToString
        lblGear.PropertyName = "GEAR"
        lblGear.Left = SpurPanelPinionX() + columnSpacingX + defaultWidth / 2
        lblGear.Top = columnY
        lblGear.FontSize = 14
        lblGear.Text_Alignment = TextAlignment.Center
        columnY += columnSpacingY

        SpurPanelPairRow(colSpurExpBalance, "Addendum_Modification_Coefficient", "Addendum_Modification_Coefficient", False)
        SpurPanelPairRow(colSpurExpBalance, "Addendum_Modification", "Addendum_Modification", True)
        SpurPanelPairRow(colSpurExpBalance, "Addendum", "Addendum", True)
        SpurPanelPairRow(colSpurExpBalance, "Dedendum", "Dedendum", True)
    End Sub

    ''' <summary>Inspection measurements: over pins, span, chordal and test radius of each gear.</summary>
    Public Sub CreateControlsSpurInspect()
        SpurPanelStart(colSpurExpInspect, "Inspect", True)
        SpurPanelPairRow(colSpurExpInspect, "Pin_Diameter", "Pin_Diameter", False)
        SpurPanelPairRow(colSpurExpInspect, "Measurement_Over_Under_Pin", "Measurement_Over_Under_Pin", True)
        SpurPanelPairRow(colSpurExpInspect, "Measurement_Over_Under_Pin_Minimum", "Measurement_Over_Under_Pin_Minimum", True)
        SpurPanelPairRow(colSpurExpInspect, "Span_Measurement_Teeth_to_Gage_Over", "Span_Measurement_Teeth_to_Gage_Over", True)
        SpurPanelPairRow(colSpurExpInspect, "Span_Measurement", "Span_Measurement", True)
        SpurPanelPairRow(colSpurExpInspect, "Span_Measurement_Minimum", "Span_Measurement_Minimum", True)
        SpurPanelPairRow(colSpurExpInspect, "Chordal_Tooth_Thickness", "Chordal_Tooth_Thickness", True)
        SpurPanelPairRow(colSpurExpInspect, "Chordal_Tooth_Height", "Chordal_Tooth_Height", True)
        SpurPanelPairRow(colSpurExpInspect, "Test_Master_Gear_Pitch_Diameter", "Test_Master_Gear_Pitch_Diameter", True)
        SpurPanelPairRow(colSpurExpInspect, "Test_Radius_Max", "Test_Radius_Max", True)
        SpurPanelPairRow(colSpurExpInspect, "Test_Radius_Min", "Test_Radius_Min", True)
    End Sub

    ''' <summary>Centre distance of the mesh: standard, actual, its extension and the backlash that gives.</summary>
    Public Sub CreateControlsSpurCenterDist()
        SpurPanelStart(colSpurExpCenterDist, "Center_Distance", False)
        SpurPanelMeshRow(colSpurExpCenterDist, "Center_Distance_Standard", "Center_Distance_Standard", True)
        SpurPanelMeshRow(colSpurExpCenterDist, "Center_Distance_Actual", "Center_Distance_Actual", False)
        SpurPanelMeshRow(colSpurExpCenterDist, "Center_Distance_Extension", "Center_Distance_Extension", False)
        SpurPanelMeshRow(colSpurExpCenterDist, "Center_Distance_Extension_Backlash", "Center_Distance_Extension_Backlash", True)
        SpurPanelMeshRow(colSpurExpCenterDist, "Center_Distance_Extension_Backlash_Arc_Minute", "Center_Distance_Extension_Backlash_Arc_Minute", True)
        SpurPanelMeshRow(colSpurExpCenterDist, "Pressure_Angle_Working", "Pressure_Angle_Working", True)
        columnY += 5
        Dim chkLocked As New CheckBoxKC
        colSpurExpCenterDist.Add(chkLocked, , 2) ' second, where AssyPosition reads the lock
        With chkLocked
            .Left = SpurPanelPinionX() - 150
            .Top = columnY
            .Text = SpurPanelText("Center_Distance_Locked")
            .PropertyName = "Center_Distance_Locked"
            .Width = defaultWidth * 2
            .Height = 12
            .Checked = objAPSpurGear2.Center_Distance_Locked
            .Components.Add(objAPSpurGear2)
            .VisibleEnabledOnExpandedOnly = True
        End With
    End Sub

    ''' <summary>Contact of the mesh: ratios, lengths of action, approach and recess, and the modification coefficients that change them.</summary>
    Public Sub CreateControlsSpurContactRatio()
        SpurPanelStart(colSpurExpContactRatio, "Contact_Ratio", True)
        SpurPanelPairRow(colSpurExpContactRatio, "Addendum_Modification_Coefficient", "Addendum_Modification_Coefficient", False)
        SpurPanelPairRow(colSpurExpContactRatio, "Addendum_Modification", "Addendum_Modification", True)
        SpurPanelMeshRow(colSpurExpContactRatio, "Contact_Ratio", "Contact_Ratio", True)
        SpurPanelMeshRow(colSpurExpContactRatio, "Contact_Ratio_Face", "Contact_Ratio_Face", True)
        SpurPanelMeshRow(colSpurExpContactRatio, "Contact_Ratio_Total", "Contact_Ratio_Total", True)
        SpurPanelMeshRow(colSpurExpContactRatio, "Length_Line_of_Action", "Length_Line_of_Action", True)
        SpurPanelMeshRow(colSpurExpContactRatio, "Contact_Length_Approach", "Contact_Length_Approach", True)
        SpurPanelMeshRow(colSpurExpContactRatio, "Contact_Length_Recess", "Contact_Length_Recess", True)
        SpurPanelMeshRow(colSpurExpContactRatio, "Approach_Length_Percentage", "Approach_Length_Percentage", True)
        SpurPanelMeshRow(colSpurExpContactRatio, "Recess_Length_Percentage", "Recess_Length_Percentage", True)
        SpurPanelMeshPairRow(colSpurExpContactRatio, "LPSTC", "LPSTCp", "LPSTCg")
        SpurPanelMeshPairRow(colSpurExpContactRatio, "HPSTC", "HPSTCp", "HPSTCg")
    End Sub

    ''' <summary>Hunting mesh: ratio, hunting cycle and tooth frequency at the pinion speed.</summary>
    Public Sub CreateControlsSpurHunting()
        SpurPanelStart(colSpurExpHunting, "Hunting_Mesh", False)
        SpurPanelMeshRow(colSpurExpHunting, "Gear_Ratio", "Gear_Ratio", True)
        SpurPanelMeshRow(colSpurExpHunting, "RPM_Pinion", "RPM_Pinion", False)
        SpurPanelMeshRow(colSpurExpHunting, "HuntingMeshCycle", "HuntingMeshCycle", True)
        SpurPanelMeshRow(colSpurExpHunting, "ToothFrequency", "ToothFrequency", True)
        SpurPanelMeshRow(colSpurExpHunting, "IsSpurHunting", "IsSpurHunting", True)
    End Sub

    ''' <summary>Operating (working) pitch diameters against the standard ones, and the working depth.</summary>
    Public Sub CreateControlsSpurOperating()
        SpurPanelStart(colSpurExpOperating, "Diameter_Pitch_Operating", True)
        SpurPanelPairRow(colSpurExpOperating, "Diameter_Pitch", "Diameter_Pitch", True)
        SpurPanelMeshPairRow(colSpurExpOperating, "Diameter_Pitch_Operating", "Diameter_Pitch_Operating_Pinion", "Diameter_Pitch_Operating_Gear")
        SpurPanelPairRow(colSpurExpOperating, "Diameter_Base", "Diameter_Base", True)
        SpurPanelMeshRow(colSpurExpOperating, "Pressure_Angle_Working", "Pressure_Angle_Working", True)
        SpurPanelMeshRow(colSpurExpOperating, "Working_Depth", "Working_Depth", True)
        SpurPanelMeshRow(colSpurExpOperating, "Center_Distance_Actual", "Center_Distance_Actual", False)
    End Sub

    ''' <summary>Pressure angles: transverse and normal of each gear, and the working angle of the mesh.</summary>
    Public Sub CreateControlsSpurPA()
        SpurPanelStart(colSpurExpPA, "Pressure_Angle", True)
        SpurPanelPairRow(colSpurExpPA, "Pressure_Angle", "Pressure_Angle", True)
        SpurPanelPairRow(colSpurExpPA, "Pressure_Angle_Normal", "Pressure_Angle_Normal", True)
        SpurPanelPairRow(colSpurExpPA, "Helix_Angle", "Helix_Angle", True)
        SpurPanelPairRow(colSpurExpPA, "Diameter_Base", "Diameter_Base", True)
        SpurPanelMeshRow(colSpurExpPA, "Pressure_Angle_Working", "Pressure_Angle_Working", True)
    End Sub

    ''' <summary>
    ''' The pitting resistance tab of the sizing panel: the same tab strip and refresh button as
    ''' the loading and bending tabs, then the pitting factors of each gear (SpurSizing objects).
    ''' </summary>
    Public Sub CreateControlsSpurSizingPitting()
        colSpurExpSizingPitting.Clear()
        colSpurExpSizingPitting.Add(mySpurSizingTab)
        colSpurExpSizingPitting.Add(btnSpurSizingRefresh)

        Dim propertywidth As Short = 190
        Dim leftColumnX As Short = CShort(intFormWidthStandard(1) + 170)
        Dim rightColumnX As Short = leftColumnX + columnSpacingX
        columnY = 80

        Dim lblP As New LabelKC
        colSpurExpSizingPitting.Add(lblP)
        lblP.Text = objOptions.Language.PINION.ToString
        lblP.PropertyName = "PINION"
        lblP.Left = leftColumnX + defaultWidth / 2
        lblP.Top = columnY
        lblP.FontSize = 14
        lblP.Text_Alignment = TextAlignment.Center
        Dim lblG As New LabelKC
        colSpurExpSizingPitting.Add(lblG)
        lblG.Text = objOptions.Language.GEAR.ToString
        lblG.PropertyName = "GEAR"
        lblG.Left = rightColumnX + defaultWidth / 2
        lblG.Top = columnY
        lblG.FontSize = 14
        lblG.Text_Alignment = TextAlignment.Center
        columnY += columnSpacingY

        Dim arrRows(,) As String = {
            {"I_Geometry_Factor_for_Pitting_Resistance", "I_GeometryFactorPitting"},
            {"CH_Hardness_Ratio_Factor", "HardnessRatioFactor"},
            {"Kv_Dynamic_Factor", "Kv"},
            {"mN_Load_Sharing_Ratio", "mN"},
            {"mF_Face_Contact_Ratio", "mF"},
            {"Pitch_Line_Velocity", "PitchLineVelocity"},
            {"Transmitted_Load", "ToothLoad"},
            {"Torque", "Torque"}}
        For i As Integer = 0 To arrRows.GetUpperBound(0)
            Dim lblRow As New LabelKC
            colSpurExpSizingPitting.Add(lblRow)
            lblRow.Text = SpurPanelText(arrRows(i, 0))
            lblRow.PropertyName = arrRows(i, 0)
            lblRow.Left = leftColumnX - propertywidth
            lblRow.Top = columnY + 3
            SpurPanelBox(colSpurExpSizingPitting, leftColumnX, objSpurSizingp, PinionGearBoth.Pinion, arrRows(i, 1), True)
            SpurPanelBox(colSpurExpSizingPitting, rightColumnX, objSpurSizingg, PinionGearBoth.Gear, arrRows(i, 1), True)
            columnY += columnSpacingY
        Next
    End Sub

    ''' <summary>True involute form and start of active profile, against the minor diameter.</summary>
    Public Sub CreateControlsSpurTIF()
        SpurPanelStart(colSpurExpTIF, "True_Involute_Form_Diameter", True)
        SpurPanelPairRow(colSpurExpTIF, "Diameter_Minor", "Diameter_Minor", True)
        SpurPanelPairRow(colSpurExpTIF, "Diameter_Base", "Diameter_Base", True)
        SpurPanelPairRow(colSpurExpTIF, "True_Involute_Form_Diameter", "Diameter_True_Involute_Form", True)
        SpurPanelMeshPairRow(colSpurExpTIF, "Start_of_Active_Profile", "Start_of_Active_Profile_Pinion", "Start_of_Active_Profile_Gear")
        SpurPanelPairRow(colSpurExpTIF, "Fillet_Radius", "Fillet_Radius", True)
    End Sub

    ''' <summary>Topping: the outside diameter of each gear and the adjustment that tops it.</summary>
    Public Sub CreateControlsSpurTopping()
        SpurPanelStart(colSpurExpTopping, "Topping_Adjustment", True)
        SpurPanelPairRow(colSpurExpTopping, "Diameter_Major", "Diameter_Major", True)
        SpurPanelPairRow(colSpurExpTopping, "Topping_Adjustment", "Topping_Adjustment", False)
        SpurPanelPairRow(colSpurExpTopping, "Addendum", "Addendum", True)
        SpurPanelPairRow(colSpurExpTopping, "Whole_Depth", "Whole_Depth", True)
        SpurPanelPairRow(colSpurExpTopping, "Blank_OD_of_Internal_Gear", "Blank_OD_of_Internal_Gear", False)
        columnY += 5
        Dim chkHobTip As New CheckBoxKC
        colSpurExpTopping.Add(chkHobTip)
        With chkHobTip
            .Left = SpurPanelPinionX() - 150
            .Top = columnY
            .Text = SpurPanelText("UseHobTipAsMinRadius")
            .PropertyName = "UseHobTipAsMinRadius"
            .Width = defaultWidth * 2
            .Height = 12
            .Checked = objAPSpurGear2.UseHobTipAsMinRadius
            .Components.Add(objAPSpurGear2)
            .VisibleEnabledOnExpandedOnly = True
        End With
    End Sub

End Module
