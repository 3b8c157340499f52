' Builds the controls for two parts of the spur gear screen: the sizing/loading area with its tab
' strip, and the DIN 867 tolerance area. Each sub creates labels, text boxes, combo boxes and a
' checkbox, places them using intFormWidthStandard, defaultWidth, defaultHeight and the spacing
' values, and adds them to one collection (colSpurExpSizingLoading or colSpurExpDIN). Each value
' control is paired with a target object through Components and a PropertyName, and most are
' marked as pinion or gear through ForPinionGearBoth. Rows are stacked top-down through the shared
' columnY cursor, which each sub resets at its start, so neither layout depends on the other
' having run first. Label text comes from Default1.objOptions.Language, with each label's
' PropertyName matching the language entry it reads.
Partial Module CreateControls

    '»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»
    Public Sub CreateControlsSpurSizingLoading()
        '««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««

        'tab
        colSpurExpSizingLoading.Add(mySpurSizingTab)

        ' Three sub-tabs go into the tab strip in display order: Loading, Bending_Strength,
        ' Pitting_Resistance. Each carries its localized caption in Name and the untranslated key
        ' in PropertyName, matching the label convention used below.
        With mySpurSizingTab
            Dim loadingTab As New TabKC
            loadingTab.Name = Default1.objOptions.Language.Loading
            loadingTab.PropertyName = "Loading"
            .colTabs.Add(loadingTab)
            Dim bendingStrengthTab As New TabKC
            bendingStrengthTab.Name = Default1.objOptions.Language.Bending_Strength
            bendingStrengthTab.PropertyName = "Bending_Strength"
            .colTabs.Add(bendingStrengthTab)
            Dim concurrentTab As New TabKC
            concurrentTab.Name = Default1.objOptions.Language.Pitting_Resistance
            concurrentTab.PropertyName = "Pitting_Resistance"
            .UniqueName = "SpurSizing"
            .colTabs.Add(concurrentTab)
            .Top = 26
            .Height = 20
            ' The strip spans from the first standard x-position to 10 pixels short of the second.
            ' For example, if intFormWidthStandard(1) were 200 and intFormWidthStandard(2) were
            ' 800, Left would be 200 and Width 800 - 200 - 10 = 590.
            .Left = intFormWidthStandard(1)
            .Width = intFormWidthStandard(2) - intFormWidthStandard(1) - 10
            .TextCentered = True
        End With

        'reset button
        colSpurExpSizingLoading.Add(btnSpurSizingRefresh)

        ' The reset button is added right after the tab strip and anchored near the bottom-right
        ' corner of the sizing area. Its 37-pixel width ends 23 pixels left of
        ' intFormWidthStandard(2), because it starts 60 pixels left of that edge.
        With btnSpurSizingRefresh
            .Image = Form1.ImageList1.Images(5)
            .Left = intFormWidthStandard(2) - 60
            ' Top is taken from Form1.Height when this sub runs, so a later change to the form
            ' height does not move the button unless this code runs again.
            .Top = Form1.Height - 50
            .Width = 37
            .Height = 27
            .Text = "ResetSizing"
            .FontStyle = FontStyle.Regular
            .UniqueName = "btnSpurSizingRefresh"
        End With

        'Loading: Pinion/Gear
        Dim labelWidth As Int16 = 190
        ' The pinion value column starts 170 pixels right of intFormWidthStandard(1). Row labels
        ' start labelWidth (190) pixels left of it, that is 20 pixels left of
        ' intFormWidthStandard(1) (170 - 190 = -20).
        Dim pinionGearColsStart As Int16 = intFormWidthStandard(1) + 170
        ' The gear column sits columnSpacingX to the right of the pinion column. A single-value
        ' box that must span both columns uses width defaultWidth + columnSpacingX, so its right
        ' edge meets the gear column's right edge.
        Dim gearLabelColsStart As Int16 = CType(pinionGearColsStart + columnSpacingX, Int16)    'gearlabels columns start


        '/////////////////////////////////////////////////////////////////////////////////////////////////
        'Loading Gears Pinion/Gear
        '/////////////////////////////////////////////////////////////////////////////////////////////////
        '/////////////////////////////////////////////////////////////////////////////////////////////////

        '#################################################################################################
        'Pinion/Gear Labels
        '#################################################################################################

        columnY = 80

        ' Column headers sit on their own row above the value rows, one over each column.
        Dim pinionLabel As New LabelKC
        colSpurExpSizingLoading.Add(pinionLabel)
        pinionLabel.Text = Default1.objOptions.Language.PINION.ToString
        pinionLabel.PropertyName = "PINION"
        ' Adding half of defaultWidth puts the centered header over the middle of the column. The
        ' / operator yields a Double and CType rounds it to the nearest Int16, ties going to even:
        ' with a start of 370 and defaultWidth 75, 370 + 37.5 = 407.5 becomes 408.
        pinionLabel.Left = CType(pinionGearColsStart + (defaultWidth / 2), Int16)
        pinionLabel.Top = columnY
        pinionLabel.FontSize = 14
        pinionLabel.Text_Alignment = TextAlignment.Center

        Dim gearLabel As New LabelKC
        colSpurExpSizingLoading.Add(gearLabel)
        gearLabel.Text = Default1.objOptions.Language.GEAR.ToString
        gearLabel.PropertyName = "GEAR"
        gearLabel.FontSize = 14
        gearLabel.Left = CType(gearLabelColsStart + (defaultWidth / 2), Int16)
        gearLabel.Top = columnY
        gearLabel.Text_Alignment = TextAlignment.Center

        ' Moves the row cursor down one row spacing. Every later row in this sub is positioned
        ' from columnY, so adding or removing a row here shifts everything below it.
        columnY = CType(columnY + (columnSpacingY - 0), Int16)

        '#################################################################################################
        'Torque in Lb
        '#################################################################################################

        'labels
        Dim lblTorqueIn As New LabelKC
        ' Every row follows the same pattern: a label at the left, then one or two value boxes on
        ' the same Top.
        colSpurExpSizingLoading.Add(lblTorqueIn)
        lblTorqueIn.Text = Default1.objOptions.Language.T_Torque_IN_LBS
        lblTorqueIn.PropertyName = "T_Torque_IN_LBS"
        ' Labels sit 3 pixels lower than the boxes on their row so the label text lines up with
        ' the text inside the boxes.
        lblTorqueIn.Top = CType(columnY + 3, Int16)
        lblTorqueIn.Left = CType(pinionGearColsStart - labelWidth, Int16)

        'textboxes
        Dim txtTorquePinion As New TextBoxKC
        ' Pinion torque is the editable input. IsPROFeature marks it as a PRO feature, and every
        ' editable box in this sub carries the same flag.
        colSpurExpSizingLoading.Add(txtTorquePinion)
        txtTorquePinion.IsReadOnly = False
        txtTorquePinion.IsPROFeature = True
        txtTorquePinion.Text = ""
        txtTorquePinion.Top = columnY
        txtTorquePinion.Left = pinionGearColsStart
        txtTorquePinion.Width = defaultWidth
        txtTorquePinion.Height = defaultHeight
        With txtTorquePinion
            ' The box is paired with objSpurSizingp under the property name
            ' Transmitted_Pinion_Torque_T, and ForPinionGearBoth tags it as the pinion side.
            .Components.Add(objSpurSizingp)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Transmitted_Pinion_Torque_T"
        End With

        ' The gear torque box is read-only. It reuses the property name
        ' Transmitted_Pinion_Torque_T but is paired with objSpurSizingg, the gear-side object, so
        ' it shows that object's value rather than a copy of the pinion box.
        Dim txtTorqueGear As New TextBoxKC
        colSpurExpSizingLoading.Add(txtTorqueGear)
        txtTorqueGear.IsReadOnly = True
        txtTorqueGear.Text = ""
        txtTorqueGear.Top = columnY
        txtTorqueGear.Left = gearLabelColsStart
        txtTorqueGear.Width = defaultWidth
        txtTorqueGear.Height = defaultHeight
        With txtTorqueGear
            .Components.Add(objSpurSizingg)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Transmitted_Pinion_Torque_T"
        End With

        ' Each value row advances columnY by exactly columnSpacingY, so rows are evenly spaced
        ' until the extra gaps further down.
        columnY = CType(columnY + columnSpacingY, Int16)

        '#################################################################################################
        'HP
        '#################################################################################################

        'labels
        Dim lblHP As New LabelKC
        colSpurExpSizingLoading.Add(lblHP)
        lblHP.Text = Default1.objOptions.Language.HP_Input_Horsepower
        lblHP.PropertyName = "HP_Input_Horsepower"
        lblHP.Top = CType(columnY + 3, Int16)
        lblHP.Left = CType(pinionGearColsStart - labelWidth, Int16)

        'textboxes
        Dim txtHP As New TextBoxKC
        ' Horsepower has only a pinion-column box and no ForPinionGearBoth setting. It is paired
        ' with objSpurSizingp under HorsePower.
        colSpurExpSizingLoading.Add(txtHP)
        txtHP.IsReadOnly = False
        txtHP.IsPROFeature = True
        txtHP.Text = ""
        txtHP.Top = columnY
        txtHP.Left = pinionGearColsStart
        txtHP.Width = defaultWidth
        txtHP.Height = defaultHeight
        With txtHP
            .Components.Add(objSpurSizingp)
            .PropertyName = "HorsePower"
        End With

        columnY = CType(columnY + columnSpacingY, Int16)

        '#################################################################################################
        'Tooth Load
        '#################################################################################################

        'labels
        Dim lblTLoad As New LabelKC
        colSpurExpSizingLoading.Add(lblTLoad)
        lblTLoad.Text = Default1.objOptions.Language.REQ_W_Tooth_Load
        lblTLoad.PropertyName = "REQ_W_Tooth_Load"
        lblTLoad.Top = CType(columnY + 3, Int16)
        lblTLoad.Left = CType(pinionGearColsStart - labelWidth, Int16)

        'textboxes
        Dim txtTLoad As New TextBoxKC
        ' Required tooth load is a single editable value on objSpurSizingp (ToothLoad), so there
        ' is no separate gear box in this row.
        colSpurExpSizingLoading.Add(txtTLoad)
        txtTLoad.IsReadOnly = False
        txtTLoad.IsPROFeature = True
        txtTLoad.Text = ""
        txtTLoad.Top = columnY
        txtTLoad.Left = pinionGearColsStart
        ' The extra columnSpacingX makes this box reach across the gap into the gear column. For
        ' example, with defaultWidth 75 and columnSpacingX 90, it is 165 wide and ends where the
        ' gear box in other rows ends.
        txtTLoad.Width = CType(defaultWidth + columnSpacingX, Int16)
        txtTLoad.Height = defaultHeight
        With txtTLoad
            .Components.Add(objSpurSizingp)
            .PropertyName = "ToothLoad"
        End With

        columnY = CType(columnY + columnSpacingY, Int16)

        '#################################################################################################
        'RPM
        '#################################################################################################

        'labels
        Dim lblRPM As New LabelKC
        colSpurExpSizingLoading.Add(lblRPM)
        lblRPM.Text = Default1.objOptions.Language.RPM
        lblRPM.PropertyName = "RPM"
        lblRPM.Top = CType(columnY + 3, Int16)
        lblRPM.Left = CType(pinionGearColsStart - labelWidth, Int16)

        'textboxes
        Dim txtRPMPinion As New TextBoxKC
        ' RPM boxes are paired with objAPSpurGear1 and objAPSpurGear2 rather than the sizing
        ' objects used above, so they read and write the RPM property of those gear objects.
        colSpurExpSizingLoading.Add(txtRPMPinion)
        txtRPMPinion.IsReadOnly = False
        txtRPMPinion.IsPROFeature = True
        txtRPMPinion.Text = ""
        txtRPMPinion.Top = columnY
        txtRPMPinion.Left = pinionGearColsStart
        txtRPMPinion.Width = defaultWidth
        txtRPMPinion.Height = defaultHeight
        With txtRPMPinion
            .Components.Add(objAPSpurGear1)
            .PropertyName = "RPM"
            .ForPinionGearBoth = PinionGearBoth.Pinion
        End With

        ' The gear RPM box is read-only but still carries IsPROFeature, unlike the read-only gear
        ' torque box, which does not set the flag.
        Dim txtRPMGear As New TextBoxKC
        colSpurExpSizingLoading.Add(txtRPMGear)
        txtRPMGear.IsReadOnly = True
        txtRPMGear.IsPROFeature = True
        txtRPMGear.Text = ""
        txtRPMGear.Top = columnY
        txtRPMGear.Left = gearLabelColsStart
        txtRPMGear.Width = defaultWidth
        txtRPMGear.Height = defaultHeight
        With txtRPMGear
            .Components.Add(objAPSpurGear2)
            .PropertyName = "RPM"
            .ForPinionGearBoth = PinionGearBoth.Gear
        End With

        columnY = CType(columnY + columnSpacingY, Int16)

        '/////////////////////////////////////////////////////////////////////////////////////////////////
        'Loading end
        '/////////////////////////////////////////////////////////////////////////////////////////////////
        '/////////////////////////////////////////////////////////////////////////////////////////////////

        '/////////////////////////////////////////////////////////////////////////////////////////////////
        'Bending Strength
        '/////////////////////////////////////////////////////////////////////////////////////////////////
        '/////////////////////////////////////////////////////////////////////////////////////////////////

        '#################################################################################################
        'S
        '#################################################################################################

        'labels
        Dim lblS As New LabelKC
        colSpurExpSizingLoading.Add(lblS)
        lblS.Text = Default1.objOptions.Language.S_Safe_Material_Stress
        lblS.PropertyName = "S_Safe_Material_Stress"
        lblS.Top = CType(columnY + 3, Int16)
        lblS.Left = CType(pinionGearColsStart - labelWidth, Int16)

        'textboxes
        Dim txtSpur3 As New TextBoxKC
        ' From here on the rows are the bending-strength values. Safe material stress is editable
        ' for both pinion and gear and is paired with objSpurGear1 and objSpurGear2 under
        ' Safe_Bending_Strength_PSI, not with the sizing objects.
        colSpurExpSizingLoading.Add(txtSpur3)
        txtSpur3.IsReadOnly = False
        txtSpur3.IsPROFeature = True
        txtSpur3.Text = ""
        txtSpur3.Top = columnY
        txtSpur3.Left = pinionGearColsStart
        txtSpur3.Width = defaultWidth
        txtSpur3.Height = defaultHeight
        With txtSpur3
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Safe_Bending_Strength_PSI"
        End With

        ' The gear stress box mirrors the pinion one except for its column, its object
        ' (objSpurGear2) and its Gear tag. Both boxes in this row accept input.
        Dim txtSpur4 As New TextBoxKC
        colSpurExpSizingLoading.Add(txtSpur4)
        txtSpur4.IsReadOnly = False
        txtSpur4.IsPROFeature = True
        txtSpur4.Text = ""
        txtSpur4.Top = columnY
        txtSpur4.Left = gearLabelColsStart
        txtSpur4.Width = defaultWidth
        txtSpur4.Height = defaultHeight
        With txtSpur4
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Safe_Bending_Strength_PSI"
        End With

        columnY = CType(columnY + columnSpacingY, Int16)

        '#################################################################################################
        'V
        '#################################################################################################

        'labels
        Dim lblV As New LabelKC
        colSpurExpSizingLoading.Add(lblV)
        lblV.Text = Default1.objOptions.Language.V_Pitch_Line_Velocity
        lblV.PropertyName = "V_Pitch_Line_Velocity"
        lblV.Top = CType(columnY + 3, Int16)
        lblV.Left = CType(pinionGearColsStart - labelWidth, Int16)

        'textboxes
        Dim txtV As New TextBoxKC
        ' Pitch line velocity is a single read-only result on objSpurSizingp. It uses the same
        ' two-column width as the tooth load input so it spans both columns.
        colSpurExpSizingLoading.Add(txtV)
        txtV.IsReadOnly = True
        txtV.Text = ""
        txtV.Top = columnY
        txtV.Left = pinionGearColsStart
        txtV.Width = CType(defaultWidth + columnSpacingX, Int16)
        txtV.Height = defaultHeight
        With txtV
            .Components.Add(objSpurSizingp)
            .PropertyName = "PitchLineVelocity"
        End With

        columnY = CType(columnY + columnSpacingY, Int16)


        '#################################################################################################
        'Tooth Thickness Area
        '#################################################################################################

        'labels
        Dim lblTTA As New LabelKC
        colSpurExpSizingLoading.Add(lblTTA)
        lblTTA.Text = Default1.objOptions.Language.Tooth_Thickness_Area
        lblTTA.PropertyName = "Tooth_Thickness_Area"
        lblTTA.Top = CType(columnY + 3, Int16)
        lblTTA.Left = CType(pinionGearColsStart - labelWidth, Int16)

        'textboxes
        Dim txtTTAPinion As New TextBoxKC
        ' The tooth thickness area boxes are read-only results, paired with objSpurSizingp and
        ' objSpurSizingg under ToothThicknessArea. Neither sets ForPinionGearBoth; the side comes
        ' only from which object each box uses.
        colSpurExpSizingLoading.Add(txtTTAPinion)
        txtTTAPinion.IsReadOnly = True
        txtTTAPinion.Text = ""
        txtTTAPinion.Top = columnY
        txtTTAPinion.Left = pinionGearColsStart
        txtTTAPinion.Width = defaultWidth
        txtTTAPinion.Height = defaultHeight
        With txtTTAPinion
            .Components.Add(objSpurSizingp)
            .PropertyName = "ToothThicknessArea"
        End With

        Dim txtTTAGear As New TextBoxKC
        colSpurExpSizingLoading.Add(txtTTAGear)
        txtTTAGear.IsReadOnly = True
        txtTTAGear.Text = ""
        txtTTAGear.Top = columnY
        txtTTAGear.Left = gearLabelColsStart
        txtTTAGear.Width = defaultWidth
        txtTTAGear.Height = defaultHeight
        With txtTTAGear
            .Components.Add(objSpurSizingg)
            .PropertyName = "ToothThicknessArea"
        End With

        columnY = CType(columnY + columnSpacingY, Int16)

        '#################################################################################################
        'Tooth Load
        '#################################################################################################

        'labels
        Dim lblToothLoad As New LabelKC
        colSpurExpSizingLoading.Add(lblToothLoad)
        lblToothLoad.Text = Default1.objOptions.Language.W_Tooth_Safe_Load
        lblToothLoad.PropertyName = "W_Tooth_Safe_Load"
        lblToothLoad.Top = CType(columnY + 3, Int16)
        lblToothLoad.Left = CType(pinionGearColsStart - labelWidth, Int16)

        'textboxes
        Dim txtToothLoadP As New TextBoxKC
        ' The safe tooth load boxes are read-only results from the pinion and gear sizing objects
        ' under ToothLoadSafe.
        colSpurExpSizingLoading.Add(txtToothLoadP)
        txtToothLoadP.IsReadOnly = True
        txtToothLoadP.Text = ""
        txtToothLoadP.Top = columnY
        txtToothLoadP.Left = pinionGearColsStart
        txtToothLoadP.Width = defaultWidth
        txtToothLoadP.Height = defaultHeight
        With txtToothLoadP
            .Components.Add(objSpurSizingp)
            .PropertyName = "ToothLoadSafe"
        End With

        Dim txtToothLoadG As New TextBoxKC
        colSpurExpSizingLoading.Add(txtToothLoadG)
        txtToothLoadG.IsReadOnly = True
        txtToothLoadG.Text = ""
        txtToothLoadG.Top = columnY
        txtToothLoadG.Left = gearLabelColsStart
        txtToothLoadG.Width = defaultWidth
        txtToothLoadG.Height = defaultHeight
        With txtToothLoadG
            .Components.Add(objSpurSizingg)
            .PropertyName = "ToothLoadSafe"
        End With

        ' Five extra pixels are added here and after the next row to make room for the 14-point
        ' labels on the two PSI rows.
        columnY = CType(columnY + (columnSpacingY + 5), Int16)

        '#################################################################################################
        'Tooth Thickness PSI Cap
        '#################################################################################################

        'labels
        Dim lblToothThickPSICap As New LabelKC
        colSpurExpSizingLoading.Add(lblToothThickPSICap)
        lblToothThickPSICap.Text = Default1.objOptions.Language.Tooth_Thickness_PSI_Capacity
        lblToothThickPSICap.PropertyName = "Tooth_Thickness_PSI_Capacity"
        ' This label is 14 point like the column headers, setting the capacity row apart from the
        ' rows above.
        lblToothThickPSICap.FontSize = 14
        lblToothThickPSICap.Top = CType(columnY + 3, Int16)
        lblToothThickPSICap.Left = CType(pinionGearColsStart - labelWidth, Int16)

        'textboxes
        Dim txtToothThickPSICapPinion As New TextBoxKC
        ' Read-only capacity values in PSI for pinion and gear, taken from ToothThicknessPSIcap on
        ' each sizing object.
        colSpurExpSizingLoading.Add(txtToothThickPSICapPinion)
        txtToothThickPSICapPinion.IsReadOnly = True
        txtToothThickPSICapPinion.Text = ""
        txtToothThickPSICapPinion.Top = columnY
        txtToothThickPSICapPinion.Left = pinionGearColsStart
        txtToothThickPSICapPinion.Width = defaultWidth
        txtToothThickPSICapPinion.Height = defaultHeight
        With txtToothThickPSICapPinion
            .Components.Add(objSpurSizingp)
            .PropertyName = "ToothThicknessPSIcap"
        End With

        Dim txtToothThickPSICapGear As New TextBoxKC
        colSpurExpSizingLoading.Add(txtToothThickPSICapGear)
        txtToothThickPSICapGear.IsReadOnly = True
        txtToothThickPSICapGear.Text = ""
        txtToothThickPSICapGear.Top = columnY
        txtToothThickPSICapGear.Left = gearLabelColsStart
        txtToothThickPSICapGear.Width = defaultWidth
        txtToothThickPSICapGear.Height = defaultHeight
        With txtToothThickPSICapGear
            .Components.Add(objSpurSizingg)
            .PropertyName = "ToothThicknessPSIcap"
        End With

        ' The same extra 5-pixel gap is used before the actual-PSI row as before the capacity row,
        ' so both large-font rows get matching spacing.
        columnY = CType(columnY + (columnSpacingY + 5), Int16)

        '#################################################################################################
        'Tooth Thickness PSI Actual
        '#################################################################################################

        'labels
        Dim lblToothThickPSIActual As New LabelKC
        colSpurExpSizingLoading.Add(lblToothThickPSIActual)
        lblToothThickPSIActual.Text = Default1.objOptions.Language.Tooth_Thickness_PSI_Actual
        lblToothThickPSIActual.PropertyName = "Tooth_Thickness_PSI_Actual"
        lblToothThickPSIActual.FontSize = 14
        lblToothThickPSIActual.Top = CType(columnY + 3, Int16)
        lblToothThickPSIActual.Left = CType(pinionGearColsStart - labelWidth, Int16)

        'textboxes
        Dim txtToothThickPSIActualPinion As New TextBoxKC
        ' Read-only actual PSI values, sitting directly under the capacity row so the two can be
        ' compared column by column.
        colSpurExpSizingLoading.Add(txtToothThickPSIActualPinion)
        txtToothThickPSIActualPinion.IsReadOnly = True
        txtToothThickPSIActualPinion.Text = ""
        txtToothThickPSIActualPinion.Top = columnY
        txtToothThickPSIActualPinion.Left = pinionGearColsStart
        txtToothThickPSIActualPinion.Width = defaultWidth
        txtToothThickPSIActualPinion.Height = defaultHeight
        With txtToothThickPSIActualPinion
            .Components.Add(objSpurSizingp)
            .PropertyName = "ToothThicknessPSIactual"
        End With

        Dim txtToothThickPSIActualGear As New TextBoxKC
        colSpurExpSizingLoading.Add(txtToothThickPSIActualGear)
        txtToothThickPSIActualGear.IsReadOnly = True
        txtToothThickPSIActualGear.Text = ""
        txtToothThickPSIActualGear.Top = columnY
        txtToothThickPSIActualGear.Left = gearLabelColsStart
        txtToothThickPSIActualGear.Width = defaultWidth
        txtToothThickPSIActualGear.Height = defaultHeight
        With txtToothThickPSIActualGear
            .Components.Add(objSpurSizingg)
            .PropertyName = "ToothThicknessPSIactual"
        End With

        ' Two advances leave one empty row between the last value row and the checkbox.
        columnY = CType(columnY + columnSpacingY, Int16)
        columnY = CType(columnY + columnSpacingY, Int16)

        'graph ele
        Dim chkGraphParabolic As New CheckBoxKC
        ' The checkbox is left-aligned with the row labels and is twice defaultWidth wide so its
        ' caption has room. Its 12-pixel height is smaller than the value boxes.
        colSpurExpSizingLoading.Add(chkGraphParabolic)
        chkGraphParabolic.Left = CType(pinionGearColsStart - labelWidth, Int16)
        chkGraphParabolic.Top = columnY
        chkGraphParabolic.Text = Default1.objOptions.Language.Show_Parabola
        chkGraphParabolic.Width = CType(defaultWidth * 2, Int16)
        chkGraphParabolic.Height = 12
        With chkGraphParabolic
            ' Unlike the value boxes, this control is paired with the options object and its
            ' blnShowParabolic property rather than with a gear or sizing object.
            .Components.Add(Default1.objOptions)
            .PropertyName = "blnShowParabolic"
            ' Setting VisibleEnabledOnExpandedOnly restricts the checkbox to the expanded view, as
            ' its name indicates. The DIN header label below uses the same flag.
            .VisibleEnabledOnExpandedOnly = True
        End With

    End Sub

    '»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»
    Public Sub CreateControlsSpurDIN867()
        '««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««

        '#################################################################################################
        'DIN Standards
        '#################################################################################################

        'header label
        Dim lblSpurDIN As New LabelKC
        ' The header label for the DIN section goes into colSpurExpDIN, the collection that holds
        ' every control this sub creates.
        colSpurExpDIN.Add(lblSpurDIN)
        ' The header text joins a fixed caption with the unit string from Default1.um instead of a
        ' Language entry, so the caption part is not translated.
        lblSpurDIN.Text = "Tolerances DIN 867, " & Default1.um
        ' Centers the header between the two standard x-positions, less 10 pixels. For example,
        ' with 200 and 800 the result is 200 + 300 - 10 = 490. An odd difference gives a .5 that
        ' CType rounds to even.
        lblSpurDIN.Left = CType(intFormWidthStandard(1) + ((intFormWidthStandard(2) - intFormWidthStandard(1)) / 2) - 10, Int16)
        lblSpurDIN.Top = 40
        lblSpurDIN.FontSize = 16
        lblSpurDIN.Text_Alignment = TextAlignment.Center
        lblSpurDIN.VisibleEnabledOnExpandedOnly = True

        'parabola ele
        Dim labelWidth As Int16 = 200
        ' Every value control in this section uses parabolaWidth, which equals defaultWidth, so
        ' the pinion and gear columns keep the same widths as in the loading section.
        Dim parabolaWidth As Int16 = defaultWidth
        ' col1X is 175 pixels right of intFormWidthStandard(1) (200 - 25), and row labels start
        ' labelWidth left of it, 25 pixels left of intFormWidthStandard(1). col2X adds one column
        ' width plus a 5-pixel gap; for example, with intFormWidthStandard(1) = 200 and
        ' defaultWidth 75, col1X = 375 and col2X = 455.
        Dim col1X As Int16 = CType(intFormWidthStandard(1) + labelWidth - 25, Int16)
        Dim col2X As Int16 = CType(col1X + parabolaWidth + 5, Int16)

        ' The row cursor is reset to 70 here, so this section's layout does not depend on where
        ' the loading sub left columnY.
        columnY = 70

        Dim lblPinion As New LabelKC
        colSpurExpDIN.Add(lblPinion)
        lblPinion.Text = Default1.objOptions.Language.PINION.ToString
        lblPinion.PropertyName = "PINION"
        ' The pinion and gear headers are centered over their columns the same way as in the
        ' loading section, using half of defaultWidth.
        lblPinion.Left = CType(col1X + (defaultWidth / 2), Int16)
        lblPinion.Top = columnY
        lblPinion.FontSize = 14
        lblPinion.Text_Alignment = TextAlignment.Center

        Dim lblGear As New LabelKC
        colSpurExpDIN.Add(lblGear)
        lblGear.Text = Default1.objOptions.Language.GEAR.ToString
        lblGear.PropertyName = "GEAR"
        lblGear.FontSize = 14
        lblGear.Left = CType(col2X + (defaultWidth / 2), Int16)
        lblGear.Top = columnY
        lblGear.Text_Alignment = TextAlignment.Center

        ' The first DIN row starts one row spacing below the headers.
        columnY = CType(columnY + (columnSpacingY - 0), Int16)

        '#################################################################################################
        'Gear tooth quality
        '#################################################################################################

        'labels
        Dim lblGTQuality As New LabelKC
        ' DIN row labels append a colon to the localized text, unlike the labels in the loading
        ' section.
        colSpurExpDIN.Add(lblGTQuality)
        lblGTQuality.Text = Default1.objOptions.Language.Gear_Tooth_Quality.ToString & ":"
        lblGTQuality.PropertyName = "Gear_Tooth_Quality"
        lblGTQuality.Left = CType(col1X - labelWidth, Int16)
        lblGTQuality.Top = CType(columnY + 3, Int16)

        'textboxes
        Dim cboDINp As New ComboBoxKC
        ' The pinion quality selector is paired with objSpurGear1 under Gear_Tooth_Quality.
        colSpurExpDIN.Add(cboDINp)
        With cboDINp
            .Left = col1X
            .Top = columnY
            .Width = parabolaWidth
            .Height = defaultHeight
            ' The list is cleared before it is filled, so it starts empty and holds exactly the
            ' filtered enum values.
            .Items.Clear()
            Dim name As Object
            ' The items are the Spur.DIN enum values themselves, not strings, so each entry shows
            ' as the enum member's name and a selection hands back an enum value.
            For Each name In [Enum].GetValues(GetType(Spur.DIN))
                ' Only members with a value under 200 are offered. Because name is declared As
                ' Object, this comparison is resolved at run time against the boxed enum value.
                If name < 200 Then
                    .Items.Add(name)
                End If
            Next
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Gear_Tooth_Quality"
            .FontStyle = FontStyle.Regular
        End With

        ' The gear selector is built from the same filtered Spur.DIN list but is paired with
        ' objSpurGear2 and tagged Gear, so the two gears can be given different qualities.
        Dim cboDINg As New ComboBoxKC
        colSpurExpDIN.Add(cboDINg)
        With cboDINg
            .Left = col2X
            .Top = columnY
            .Width = parabolaWidth
            .Height = defaultHeight
            .Items.Clear()
            Dim name As Object
            For Each name In [Enum].GetValues(GetType(Spur.DIN))
                If name < 200 Then
                    .Items.Add(name)
                End If
            Next
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Gear_Tooth_Quality"
            .FontStyle = FontStyle.Regular
        End With

        columnY = CType(columnY + columnSpacingY, Int16)

        '#################################################################################################
        'Series to Compute Allowance
        '#################################################################################################

        'labels
        Dim lblSeriesAllow As New LabelKC
        colSpurExpDIN.Add(lblSeriesAllow)
        lblSeriesAllow.Text = Default1.objOptions.Language.Series_Allowance.ToString & ":"
        lblSeriesAllow.PropertyName = "Series_Allowance"
        lblSeriesAllow.Left = CType(col1X - labelWidth, Int16)
        lblSeriesAllow.Top = CType(columnY + 3, Int16)

        'textboxes
        Dim cboDINAllp As New ComboBoxKC
        ' The allowance-series selectors follow the same pattern as the quality selectors but list
        ' Spur.DINAllowanceSeries, again keeping only values under 200.
        colSpurExpDIN.Add(cboDINAllp)
        With cboDINAllp
            .Left = col1X
            .Top = columnY
            .Width = parabolaWidth
            .Height = defaultHeight
            .Items.Clear()
            Dim name As Object
            ' As above, the entries are enum values, so whatever reads the selection receives a
            ' Spur.DINAllowanceSeries member.
            For Each name In [Enum].GetValues(GetType(Spur.DINAllowanceSeries))
                If name < 200 Then
                    .Items.Add(name)
                End If
            Next
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Series_Allowance"
            .FontStyle = FontStyle.Regular
        End With

        ' The gear allowance selector mirrors the pinion one except for its column, its object
        ' (objSpurGear2) and its Gear tag.
        Dim cboDINAllg As New ComboBoxKC
        colSpurExpDIN.Add(cboDINAllg)
        With cboDINAllg
            .Left = col2X
            .Top = columnY
            .Width = parabolaWidth
            .Height = defaultHeight
            .Items.Clear()
            Dim name As Object
            For Each name In [Enum].GetValues(GetType(Spur.DINAllowanceSeries))
                If name < 200 Then
                    .Items.Add(name)
                End If
            Next
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Series_Allowance"
            .FontStyle = FontStyle.Regular
        End With

        columnY = CType(columnY + columnSpacingY, Int16)

        '#################################################################################################
        'Upper Tooth Thickness Allowance
        '#################################################################################################

        'labels
        Dim lblUpperToothThickAllow As New LabelKC
        colSpurExpDIN.Add(lblUpperToothThickAllow)
        lblUpperToothThickAllow.Text = Default1.objOptions.Language.Upper_Tooth_Thickness_Allowance.ToString & ":"
        lblUpperToothThickAllow.PropertyName = "Upper_Tooth_Thickness_Allowance"
        lblUpperToothThickAllow.Top = CType(columnY + 3, Int16)
        lblUpperToothThickAllow.Left = CType(col1X - labelWidth, Int16)

        'textboxes
        Dim txtUpperToothThickAllowP As New TextBoxKC
        ' Read-only upper allowance boxes show Upper_Tooth_Thickness_Allowance from objSpurGear1
        ' and objSpurGear2, directly under the series selectors they relate to.
        colSpurExpDIN.Add(txtUpperToothThickAllowP)
        With txtUpperToothThickAllowP
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = col1X
            .Width = parabolaWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Upper_Tooth_Thickness_Allowance"
        End With

        Dim txtUpperToothThickAllowG As New TextBoxKC
        colSpurExpDIN.Add(txtUpperToothThickAllowG)
        With txtUpperToothThickAllowG
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = col2X
            .Width = parabolaWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Upper_Tooth_Thickness_Allowance"
        End With

        ' Two advances leave an empty row between the allowance group and the tolerance group.
        columnY = CType(columnY + columnSpacingY, Int16)
        columnY = CType(columnY + columnSpacingY, Int16)


        '#################################################################################################
        'Series to Compute Tolerance
        '#################################################################################################

        'labels
        Dim lblSeriesTol As New LabelKC
        colSpurExpDIN.Add(lblSeriesTol)
        lblSeriesTol.Text = Default1.objOptions.Language.Series_Tolerance.ToString & ":"
        lblSeriesTol.PropertyName = "Series_Tolerance"
        lblSeriesTol.Left = CType(col1X - labelWidth, Int16)
        lblSeriesTol.Top = CType(columnY + 3, Int16)

        'textboxes
        Dim cboDINTolp As New ComboBoxKC
        ' Unlike the enum-based lists above, the tolerance series lists are built from plain
        ' strings.
        colSpurExpDIN.Add(cboDINTolp)
        With cboDINTolp
            .Left = col1X
            .Top = columnY
            .Width = parabolaWidth
            .Height = defaultHeight
            .Items.Clear()
            ' The list holds "none" followed by "21" through "30", eleven entries in all, with the
            ' numbers converted to text.
            .Items.Add("none")
            For x As Int16 = 21 To 30
                .Items.Add(x.ToString)
            Next
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Series_Tolerance"
            .FontStyle = FontStyle.Regular
        End With

        ' The gear tolerance selector has the same eleven entries and is paired with objSpurGear2
        ' under Series_Tolerance.
        Dim cboDINTolg As New ComboBoxKC
        colSpurExpDIN.Add(cboDINTolg)
        With cboDINTolg
            .Left = col2X
            .Top = columnY
            .Width = parabolaWidth
            .Height = defaultHeight
            .Items.Clear()
            .Items.Add("none")
            For x As Int16 = 21 To 30
                .Items.Add(x.ToString)
            Next
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Series_Tolerance"
            .FontStyle = FontStyle.Regular
        End With

        columnY = CType(columnY + columnSpacingY, Int16)

        '#################################################################################################
        'Tooth Thickness Tolerance
        '#################################################################################################

        'labels
        Dim lblToothThickTol As New LabelKC
        colSpurExpDIN.Add(lblToothThickTol)
        lblToothThickTol.Text = Default1.objOptions.Language.Tooth_Thickness_Tolerance.ToString & ":"
        lblToothThickTol.PropertyName = "Tooth_Thickness_Tolerance"
        lblToothThickTol.Top = CType(columnY + 3, Int16)
        lblToothThickTol.Left = CType(col1X - labelWidth, Int16)

        'textboxes
        Dim txtToothThickTolP As New TextBoxKC
        ' Read-only tolerance results for the pinion and gear, taken from
        ' Tooth_Thickness_Tolerance on each gear object.
        colSpurExpDIN.Add(txtToothThickTolP)
        With txtToothThickTolP
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = col1X
            .Width = parabolaWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Tooth_Thickness_Tolerance"
        End With


        ' The gear tolerance box mirrors the pinion one in the second column and is paired with
        ' objSpurGear2.
        Dim txtToothThickTolG As New TextBoxKC
        colSpurExpDIN.Add(txtToothThickTolG)
        With txtToothThickTolG
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = col2X
            .Width = parabolaWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Tooth_Thickness_Tolerance"
        End With

        ' The cursor ends one row below the last DIN row. Nothing else in this sub reads it
        ' afterwards.
        columnY = CType(columnY + columnSpacingY, Int16)

    End Sub


End Module
