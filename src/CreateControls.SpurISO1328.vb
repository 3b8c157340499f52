' Builds the expanded-only spur gear panel of ISO 1328 tolerances: a centred title, a pinion and a
' gear column header, and then one row per quantity. Each row has a pinion control, a gear control
' and a single row label to the left of the pinion column. Every control created is added to
' colSpurExpISO1328. Each pinion control gets objSpurGear1 in Components and
' PinionGearBoth.Pinion, and each gear control gets objSpurGear2 and PinionGearBoth.Gear. All
' controls in a row share one PropertyName string. Rows are stacked by advancing the shared
' columnY by columnSpacingY, so the value left in columnY after the call sits one row below the
' last row.
Partial Module CreateControls
    Public Sub CreateControlsSpurISO1328()
#Region "Expanded Profile - Underlayer"
        ' The panel title is the only control here that sets VisibleEnabledOnExpandedOnly; the
        ' other controls keep whatever default LabelKC and the other control types give them.
        Dim LBL_ExpandedTitle_PROFILE_SPUR_ISO1328 As New LabelKC
        colSpurExpISO1328.Add(LBL_ExpandedTitle_PROFILE_SPUR_ISO1328)
        LBL_ExpandedTitle_PROFILE_SPUR_ISO1328.Text = "Tolerances ISO 1328"
        ' Places the title at the midpoint between intFormWidthStandard(1) and
        ' intFormWidthStandard(2), then 10 to the left. For example, bounds of 0 and 800 give 0 +
        ' 400 - 10 = 390. The "/" produces a Double, which is converted on assignment to Left.
        LBL_ExpandedTitle_PROFILE_SPUR_ISO1328.Left = intFormWidthStandard(1) + (intFormWidthStandard(2) - intFormWidthStandard(1)) / 2 - 10
        LBL_ExpandedTitle_PROFILE_SPUR_ISO1328.Top = 40
        LBL_ExpandedTitle_PROFILE_SPUR_ISO1328.FontSize = 16
        LBL_ExpandedTitle_PROFILE_SPUR_ISO1328.Text_Alignment = TextAlignment.Center
        LBL_ExpandedTitle_PROFILE_SPUR_ISO1328.VisibleEnabledOnExpandedOnly = True

        ' Although named for a Y value, headerRowY is only used horizontally in this method. It is
        ' the 180-unit gap between a row label's Left and the pinion column's Left.
        Dim headerRowY As Short = 180
        ' Both columns use this width, including the gear column, which also reads Pinion_Width.
        Dim Pinion_Width As Short = defaultWidth
        ' Pinion_Left is intFormWidthStandard(1) + 160, and row labels later sit at Pinion_Left -
        ' 180, which is intFormWidthStandard(1) - 20. Pinion_Left is a Short, so a sum above 32767
        ' overflows when it is assigned.
        Dim Pinion_Left As Short = intFormWidthStandard(1) + headerRowY - 20
        ' The gear column starts 20 units after the pinion column ends. For example, with
        ' intFormWidthStandard(1) = 0 and defaultWidth = 100, the pinion column is at 160 and the
        ' gear column is at 280.
        Dim Gear_Left As Short = Pinion_Left + Pinion_Width + 20
        ' columnY is not declared in this method, so it is shared state. Resetting it here makes
        ' the layout independent of any earlier builder that advanced it.
        columnY = 70
#Region "Expanded Profile - Titles"
        ' The header text comes from the active language object. PropertyName "PINION" and "GEAR"
        ' tag the headers with the same keys the language object uses.
        Dim LBL_ROW_Header_Pinion As New LabelKC
        colSpurExpISO1328.Add(LBL_ROW_Header_Pinion)
        LBL_ROW_Header_Pinion.Text = objOptions.Language.PINION.ToString
        LBL_ROW_Header_Pinion.PropertyName = "PINION"
        ' Headers are shifted right by half the column width and use centred alignment, so they
        ' sit over their column rather than at its left edge.
        LBL_ROW_Header_Pinion.Left = Pinion_Left + defaultWidth / 2
        LBL_ROW_Header_Pinion.Top = columnY
        LBL_ROW_Header_Pinion.FontSize = 14
        LBL_ROW_Header_Pinion.Text_Alignment = TextAlignment.Center
        Dim LBL_ROW_Header_Gear As New LabelKC
        colSpurExpISO1328.Add(LBL_ROW_Header_Gear)
        LBL_ROW_Header_Gear.Text = objOptions.Language.GEAR.ToString
        LBL_ROW_Header_Gear.PropertyName = "GEAR"
        LBL_ROW_Header_Gear.FontSize = 14
        LBL_ROW_Header_Gear.Left = Gear_Left + defaultWidth / 2
        LBL_ROW_Header_Gear.Top = columnY
        LBL_ROW_Header_Gear.Text_Alignment = TextAlignment.Center
        ' Moves columnY down one row spacing so the first data row starts below the headers.
        columnY += columnSpacingY - 0
#End Region
#Region "Expanded Profile - Accuracy Grade ISO"
        ' Builds the accuracy grade selector for the pinion. Its items are the values of the
        ' Spur.ISO1328 enumeration rather than strings.
        Dim CMBX_AccGradeISO_Pinion As New ComboBoxKC
        colSpurExpISO1328.Add(CMBX_AccGradeISO_Pinion)
        With CMBX_AccGradeISO_Pinion
            .Left = Pinion_Left
            .Top = columnY
            .Width = Pinion_Width
            .Height = defaultHeight
            .Items.Clear()
            ' Enumerates every value of Spur.ISO1328. titleName is typed Object, so the comparison
            ' on the next line is done on the boxed enum value at run time.
            For Each titleName As Object In System.Enum.GetValues(GetType(Spur.ISO1328))
                ' Only enum values below 200 are offered. Any member of Spur.ISO1328 numbered 200
                ' or higher never appears in either grade list.
                If titleName < 200 Then .Items.Add(titleName)
            Next
            ' Links the combo box to the pinion object, objSpurGear1. The gear combo box and the
            ' gear-side text boxes use objSpurGear2 instead.
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Accuracy_Grade_ISO"
            .FontStyle = FontStyle.Regular
        End With
        ' One label serves both columns of the row. Its PropertyName matches that of the two combo
        ' boxes it describes.
        Dim LBL_Acc_Grade_ISO As New LabelKC
        colSpurExpISO1328.Add(LBL_Acc_Grade_ISO)
        LBL_Acc_Grade_ISO.Text = objOptions.Language.Accuracy_Grade_ISO.ToString & ":"
        LBL_Acc_Grade_ISO.PropertyName = "Accuracy_Grade_ISO"
        ' Pinion_Left - headerRowY puts every row label 180 units to the left of the pinion
        ' column, which is 20 units left of intFormWidthStandard(1).
        LBL_Acc_Grade_ISO.Left = Pinion_Left - headerRowY
        ' Every row label is placed 3 units below the row's Top, and the controls beside it use
        ' the row Top itself.
        LBL_Acc_Grade_ISO.Top = columnY + 3
        ' The gear selector repeats the pinion setup with Gear_Left, objSpurGear2 and
        ' PinionGearBoth.Gear. It fills its own item list from the same filtered enumeration.
        Dim CMBX_AccGradeISO_Gear As New ComboBoxKC
        colSpurExpISO1328.Add(CMBX_AccGradeISO_Gear)
        With CMBX_AccGradeISO_Gear
            .Left = Gear_Left
            .Top = columnY
            .Width = Pinion_Width
            .Height = defaultHeight
            .Items.Clear()
            ' The same filter of values below 200 as for the pinion, so both columns offer
            ' identical grade choices.
            For Each titleName As Object In System.Enum.GetValues(GetType(Spur.ISO1328))
                If titleName < 200 Then .Items.Add(titleName)
            Next
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Accuracy_Grade_ISO"
            .FontStyle = FontStyle.Regular
        End With
        ' The two consecutive increments leave one empty row between the accuracy grade selectors
        ' and the first result row.
        columnY += columnSpacingY - 0
        columnY += columnSpacingY - 0
#End Region
        ' Reference Diameter
        Dim TXT_Ref_Dia_Pinion As New TextBoxKC
        ' The reference diameter row starts the read-only result rows. These boxes start empty, so
        ' their text can only come from elsewhere, not from typing.
        colSpurExpISO1328.Add(TXT_Ref_Dia_Pinion)
        With TXT_Ref_Dia_Pinion
            ' Read-only, so the user cannot edit this value in the panel.
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = Pinion_Left
            .Width = Pinion_Width
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Reference_Diameter_ISO"
        End With
        Dim LBL_Ref_Dia_Pinion As New LabelKC
        colSpurExpISO1328.Add(LBL_Ref_Dia_Pinion)
        LBL_Ref_Dia_Pinion.Text = objOptions.Language.Reference_Diameter_ISO.ToString & ":"
        LBL_Ref_Dia_Pinion.PropertyName = "Reference_Diameter_ISO"
        LBL_Ref_Dia_Pinion.Top = columnY + 3
        LBL_Ref_Dia_Pinion.Left = Pinion_Left - headerRowY
        Dim TXT_Ref_Dia_Gear As New TextBoxKC
        colSpurExpISO1328.Add(TXT_Ref_Dia_Gear)
        With TXT_Ref_Dia_Gear
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = Gear_Left
            .Width = Pinion_Width
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Reference_Diameter_ISO"
        End With
        ' Each row ends with a single increment of columnY, so every row after the gap is exactly
        ' columnSpacingY below the previous one.
        columnY += columnSpacingY
        ' Single_Pitch_Deviation
        Dim TXT_Single_Pitch_Deviation_ISO_Pinion As New TextBoxKC
        ' This row follows the same pinion box, label, gear box pattern, keyed by
        ' "Single_Pitch_Deviation_ISO".
        colSpurExpISO1328.Add(TXT_Single_Pitch_Deviation_ISO_Pinion)
        With TXT_Single_Pitch_Deviation_ISO_Pinion
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = Pinion_Left
            .Width = Pinion_Width
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Single_Pitch_Deviation_ISO"
        End With
        Dim LBLSingle_Pitch_Deviation_ISO_Pinion As New LabelKC
        colSpurExpISO1328.Add(LBLSingle_Pitch_Deviation_ISO_Pinion)
        LBLSingle_Pitch_Deviation_ISO_Pinion.Text = objOptions.Language.Single_Pitch_Deviation_ISO.ToString & ":"
        LBLSingle_Pitch_Deviation_ISO_Pinion.PropertyName = "Single_Pitch_Deviation_ISO"
        LBLSingle_Pitch_Deviation_ISO_Pinion.Top = columnY + 3
        LBLSingle_Pitch_Deviation_ISO_Pinion.Left = Pinion_Left - headerRowY
        Dim TXT_Single_Pitch_Deviation_ISO_Gear As New TextBoxKC
        colSpurExpISO1328.Add(TXT_Single_Pitch_Deviation_ISO_Gear)
        With TXT_Single_Pitch_Deviation_ISO_Gear
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = Gear_Left
            .Width = Pinion_Width
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Single_Pitch_Deviation_ISO"
        End With
        columnY += columnSpacingY
        ' Number_of_Successive_Pitches
        Dim MTB_Number_of_Successive_Pitches_ISO_Pinion As New TextBoxKC
        ' The successive pitches pair are the only text boxes in this panel with IsReadOnly =
        ' False, so they are where the user types a value for each gear.
        colSpurExpISO1328.Add(MTB_Number_of_Successive_Pitches_ISO_Pinion)
        With MTB_Number_of_Successive_Pitches_ISO_Pinion
            ' Unlike the surrounding rows, this box is editable. It starts with empty text, so
            ' nothing is shown until the user enters a number or the text is set elsewhere.
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = Pinion_Left
            .Width = Pinion_Width
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Number_of_Successive_Pitches"
        End With
        ' The label still uses the pinion-side name, but like the other row labels it describes
        ' both columns.
        Dim LBL_Number_of_Successive_Pitches_ISO_Pinion As New LabelKC
        colSpurExpISO1328.Add(LBL_Number_of_Successive_Pitches_ISO_Pinion)
        LBL_Number_of_Successive_Pitches_ISO_Pinion.Text = objOptions.Language.Number_of_Successive_Pitches.ToString & ":"
        LBL_Number_of_Successive_Pitches_ISO_Pinion.PropertyName = "Number_of_Successive_Pitches"
        LBL_Number_of_Successive_Pitches_ISO_Pinion.Top = columnY + 3
        LBL_Number_of_Successive_Pitches_ISO_Pinion.Left = Pinion_Left - headerRowY

        ' The gear counterpart is editable as well, so pinion and gear can hold different values.
        Dim MTB_Number_of_Successive_Pitches_ISO_Gear As New TextBoxKC
        colSpurExpISO1328.Add(MTB_Number_of_Successive_Pitches_ISO_Gear)
        With MTB_Number_of_Successive_Pitches_ISO_Gear
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = Gear_Left
            .Width = Pinion_Width
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Number_of_Successive_Pitches"
        End With
        ' Advances to the next row.
        columnY += columnSpacingY
        ' Cumulative_Pitch_Deviation
        Dim TXT_Cumulative_Pitch_Deviation_ISO_Pinion As New TextBoxKC
        ' Read-only again, like every row except the successive pitches row.
        colSpurExpISO1328.Add(TXT_Cumulative_Pitch_Deviation_ISO_Pinion)
        With TXT_Cumulative_Pitch_Deviation_ISO_Pinion
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = Pinion_Left
            .Width = Pinion_Width
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Cumulative_Pitch_Deviation_ISO"
        End With
        Dim LBL_Cumulative_Pitch_Deviation_ISO_Pinion As New LabelKC
        colSpurExpISO1328.Add(LBL_Cumulative_Pitch_Deviation_ISO_Pinion)
        LBL_Cumulative_Pitch_Deviation_ISO_Pinion.Text = objOptions.Language.Cumulative_Pitch_Deviation_ISO.ToString & ":"
        LBL_Cumulative_Pitch_Deviation_ISO_Pinion.PropertyName = "Cumulative_Pitch_Deviation_ISO"
        LBL_Cumulative_Pitch_Deviation_ISO_Pinion.Top = columnY + 3
        LBL_Cumulative_Pitch_Deviation_ISO_Pinion.Left = Pinion_Left - headerRowY
        Dim TXT_Cumulative_Pitch_Deviation_ISO_Gear As New TextBoxKC
        colSpurExpISO1328.Add(TXT_Cumulative_Pitch_Deviation_ISO_Gear)
        With TXT_Cumulative_Pitch_Deviation_ISO_Gear
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = Gear_Left
            .Width = Pinion_Width
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Cumulative_Pitch_Deviation_ISO"
        End With
        ' Advances past the cumulative pitch row.
        columnY += columnSpacingY
        ' Total_Profile_Deviation_ISO
        Dim TXT_Total_Profile_Deviation_ISO_Pinion As New TextBoxKC
        ' Profile, helix, radial composite, tooth-to-tooth and runout rows all repeat this
        ' pattern. Only the PropertyName and language entry change from row to row.
        colSpurExpISO1328.Add(TXT_Total_Profile_Deviation_ISO_Pinion)
        With TXT_Total_Profile_Deviation_ISO_Pinion
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = Pinion_Left
            .Width = Pinion_Width
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Total_Profile_Deviation_ISO"
        End With
        Dim LBL_Total_Profile_Deviation_ISO_Pinion As New LabelKC
        colSpurExpISO1328.Add(LBL_Total_Profile_Deviation_ISO_Pinion)
        LBL_Total_Profile_Deviation_ISO_Pinion.Text = objOptions.Language.Total_Profile_Deviation_ISO.ToString & ":"
        LBL_Total_Profile_Deviation_ISO_Pinion.PropertyName = "Total_Profile_Deviation_ISO"
        LBL_Total_Profile_Deviation_ISO_Pinion.Top = columnY + 3
        LBL_Total_Profile_Deviation_ISO_Pinion.Left = Pinion_Left - headerRowY
        Dim TXT_Total_Profile_Deviation_ISO_Gear As New TextBoxKC
        colSpurExpISO1328.Add(TXT_Total_Profile_Deviation_ISO_Gear)
        With TXT_Total_Profile_Deviation_ISO_Gear
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = Gear_Left
            .Width = Pinion_Width
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Total_Profile_Deviation_ISO"
        End With
        ' Advances past the total profile row.
        columnY += columnSpacingY
        ' Total_Helix_Deviation_ISO
        Dim TXT_Total_Helix_Deviation_ISO_Pinion As New TextBoxKC
        ' This row is keyed "Total_Helix_Deviation_ISO" for the label and both boxes.
        colSpurExpISO1328.Add(TXT_Total_Helix_Deviation_ISO_Pinion)
        With TXT_Total_Helix_Deviation_ISO_Pinion
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = Pinion_Left
            .Width = Pinion_Width
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Total_Helix_Deviation_ISO"
        End With
        Dim LBL_Total_Helix_Deviation_ISO_Pinion As New LabelKC
        colSpurExpISO1328.Add(LBL_Total_Helix_Deviation_ISO_Pinion)
        LBL_Total_Helix_Deviation_ISO_Pinion.Text = objOptions.Language.Total_Helix_Deviation_ISO.ToString & ":"
        LBL_Total_Helix_Deviation_ISO_Pinion.PropertyName = "Total_Helix_Deviation_ISO"
        LBL_Total_Helix_Deviation_ISO_Pinion.Top = columnY + 3
        LBL_Total_Helix_Deviation_ISO_Pinion.Left = Pinion_Left - headerRowY
        Dim TXT_Total_Helix_Deviation_ISO_Gear As New TextBoxKC
        colSpurExpISO1328.Add(TXT_Total_Helix_Deviation_ISO_Gear)
        With TXT_Total_Helix_Deviation_ISO_Gear
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = Gear_Left
            .Width = Pinion_Width
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Total_Helix_Deviation_ISO"
        End With
        columnY += columnSpacingY
        ' Total_Radial_Composite_Deviation_ISO
        Dim TXT_Total_Radial_Composite_Deviation_ISO_Pinion As New TextBoxKC
        ' This row is keyed "Total_Radial_Composite_Deviation_ISO" for the label and both boxes.
        colSpurExpISO1328.Add(TXT_Total_Radial_Composite_Deviation_ISO_Pinion)
        With TXT_Total_Radial_Composite_Deviation_ISO_Pinion
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = Pinion_Left
            .Width = Pinion_Width
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Total_Radial_Composite_Deviation_ISO"
        End With
        Dim LBL_Total_Radial_Composite_Deviation_ISO_Pinion As New LabelKC
        colSpurExpISO1328.Add(LBL_Total_Radial_Composite_Deviation_ISO_Pinion)
        LBL_Total_Radial_Composite_Deviation_ISO_Pinion.Text = objOptions.Language.Total_Radial_Composite_Deviation_ISO.ToString & ":"
        LBL_Total_Radial_Composite_Deviation_ISO_Pinion.PropertyName = "Total_Radial_Composite_Deviation_ISO"
        LBL_Total_Radial_Composite_Deviation_ISO_Pinion.Top = columnY + 3
        LBL_Total_Radial_Composite_Deviation_ISO_Pinion.Left = Pinion_Left - headerRowY
        Dim TXT_Total_Radial_Composite_Deviation_ISO_Gear As New TextBoxKC
        colSpurExpISO1328.Add(TXT_Total_Radial_Composite_Deviation_ISO_Gear)
        With TXT_Total_Radial_Composite_Deviation_ISO_Gear
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = Gear_Left
            .Width = Pinion_Width
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Total_Radial_Composite_Deviation_ISO"
        End With
        columnY += columnSpacingY
        ' Tooth_to_Tooth_Radial_Composite_Deviation_ISO
        Dim TXT_Tooth_to_Tooth_Radial_Composite_Deviation_ISO_Pinion As New TextBoxKC
        ' This row is keyed "Tooth_to_Tooth_Radial_Composite_Deviation_ISO" for the label and both
        ' boxes.
        colSpurExpISO1328.Add(TXT_Tooth_to_Tooth_Radial_Composite_Deviation_ISO_Pinion)
        With TXT_Tooth_to_Tooth_Radial_Composite_Deviation_ISO_Pinion
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = Pinion_Left
            .Width = Pinion_Width
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Tooth_to_Tooth_Radial_Composite_Deviation_ISO"
        End With
        Dim LBL_Tooth_to_Tooth_Radial_Composite_Deviation_ISO_Pinion As New LabelKC
        colSpurExpISO1328.Add(LBL_Tooth_to_Tooth_Radial_Composite_Deviation_ISO_Pinion)
        LBL_Tooth_to_Tooth_Radial_Composite_Deviation_ISO_Pinion.Text = objOptions.Language.Tooth_to_Tooth_Radial_Composite_Deviation_ISO.ToString & ":"
        LBL_Tooth_to_Tooth_Radial_Composite_Deviation_ISO_Pinion.PropertyName = "Tooth_to_Tooth_Radial_Composite_Deviation_ISO"
        LBL_Tooth_to_Tooth_Radial_Composite_Deviation_ISO_Pinion.Top = columnY + 3
        LBL_Tooth_to_Tooth_Radial_Composite_Deviation_ISO_Pinion.Left = Pinion_Left - headerRowY
        Dim TXT_Tooth_to_Tooth_Radial_Composite_Deviation_ISO_Gear As New TextBoxKC
        colSpurExpISO1328.Add(TXT_Tooth_to_Tooth_Radial_Composite_Deviation_ISO_Gear)
        With TXT_Tooth_to_Tooth_Radial_Composite_Deviation_ISO_Gear
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = Gear_Left
            .Width = Pinion_Width
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Tooth_to_Tooth_Radial_Composite_Deviation_ISO"
        End With
        ' Advances past the tooth-to-tooth row before the last row.
        columnY += columnSpacingY
        ' Runout_Tolerance_ISO
        Dim TXT_Runout_Tolerance_ISO_Pinion As New TextBoxKC
        ' Runout is the last row of the panel.
        colSpurExpISO1328.Add(TXT_Runout_Tolerance_ISO_Pinion)
        With TXT_Runout_Tolerance_ISO_Pinion
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = Pinion_Left
            .Width = Pinion_Width
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Runout_Tolerance_ISO"
        End With
        Dim LBL_Runout_Tolerance_ISO_Pinion As New LabelKC
        colSpurExpISO1328.Add(LBL_Runout_Tolerance_ISO_Pinion)
        LBL_Runout_Tolerance_ISO_Pinion.Text = objOptions.Language.Runout_Tolerance_ISO.ToString & ":"
        LBL_Runout_Tolerance_ISO_Pinion.PropertyName = "Runout_Tolerance_ISO"
        LBL_Runout_Tolerance_ISO_Pinion.Top = columnY + 3
        LBL_Runout_Tolerance_ISO_Pinion.Left = Pinion_Left - headerRowY
        Dim TXT_Runout_Tolerance_ISO_Gear As New TextBoxKC
        colSpurExpISO1328.Add(TXT_Runout_Tolerance_ISO_Gear)
        With TXT_Runout_Tolerance_ISO_Gear
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = Gear_Left
            .Width = Pinion_Width
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Runout_Tolerance_ISO"
        End With
        ' This final increment leaves columnY one spacing below the runout row when the method
        ' returns. Code that reads columnY afterwards sees that position.
        columnY += columnSpacingY

#End Region

    End Sub
End Module
