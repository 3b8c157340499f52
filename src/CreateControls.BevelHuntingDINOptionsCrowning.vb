' Builds the input and result controls for the bevel-gear expander panels: hunting mesh, DIN 3967
' allowance and tolerance, and lead crowning. The options panel builder is empty. Each builder
' creates LabelKC, TextBoxKC and ComboBoxKC instances and adds each one to that panel's
' collection. It places each control with the shared module variable columnY, which every builder
' resets to its own start value and then advances row by row. Each data control is bound by a
' PropertyName plus the calculation objects in its Components list. Pinion and gear controls share
' a PropertyName and differ only in those objects and in ForPinionGearBoth.
Partial Module CreateControls

#Region "   Bevel"

    ''' <summary>
    ''' Fills colBevelExpHunting with a centred title and a single column of value boxes, each with
    ''' a caption to its left. Only the pinion RPM box is editable; the others are read-only result
    ''' fields with empty text.
    ''' </summary>
    Public Sub CreateControlsBevelHunting()

        Dim lblHunting As New LabelKC
        colBevelExpHunting.Add(lblHunting)
        lblHunting.Text = objOptions.Language.Hunting_Mesh.ToString
        lblHunting.PropertyName = "Hunting_Mesh"
        ' Centres the title between form columns 1 and 2, nudged 10 left. For example, with
        ' intFormWidthStandard(1) = 100 and (2) = 500 this gives 100 + 200 - 10 = 290.
        lblHunting.Left = intFormWidthStandard(1) + (intFormWidthStandard(2) - intFormWidthStandard(1)) / 2 - 10
        lblHunting.Top = 40
        lblHunting.FontSize = 16
        lblHunting.Text_Alignment = TextAlignment.Center
        lblHunting.VisibleEnabledOnExpandedOnly = True

        ' The value boxes sit 150 right of form column 1, which leaves exactly 150 for the
        ' captions placed at numberOfLeft - 150.
        Dim numberOfLeft As Short = intFormWidthStandard(1) + 150

        ''     ''     ''         Calculated Values (Blue)

        columnY = 120

        ' The first row starts at columnY = 120, which is lower than the DIN and crowning panels
        ' because only a single title sits above it. This box and the other read-only results are
        ' bound to objAPBevel01, except the common factors box, which uses objAPBevel02.
        Dim txbDeterminationBevel As New TextBoxKC
        colBevelExpHunting.Add(txbDeterminationBevel)
        txbDeterminationBevel.IsReadOnly = True
        txbDeterminationBevel.Text = ""
        txbDeterminationBevel.Top = columnY
        txbDeterminationBevel.Left = numberOfLeft
        txbDeterminationBevel.Width = defaultWidth * 2
        txbDeterminationBevel.Height = defaultHeight
        With txbDeterminationBevel
            .Components.Add(objAPBevel01)
            .PropertyName = "Determination_Bevel"

        End With

        ' Captions are created after their boxes and copy the box's row. The +3 lowers the caption
        ' text to line up with the text inside the box.
        Dim lblDetermination As New LabelKC
        colBevelExpHunting.Add(lblDetermination)
        lblDetermination.Text = objOptions.Language.Determination.ToString & ":"
        lblDetermination.PropertyName = "Determination"
        lblDetermination.Top = columnY + 3
        lblDetermination.Left = numberOfLeft - 150

        ' Rows in this panel step by 1.5 row spacings rather than the single step used in the DIN
        ' panel. If columnSpacingY is 20, the rows fall at 120, 150, 180 and so on, with the
        ' product rounded if columnY is integral.
        columnY += columnSpacingY * 1.5
        Dim txbHuntingMeshCycleBevel As New TextBoxKC
        colBevelExpHunting.Add(txbHuntingMeshCycleBevel)
        txbHuntingMeshCycleBevel.IsReadOnly = True
        txbHuntingMeshCycleBevel.Text = ""
        txbHuntingMeshCycleBevel.Top = columnY
        txbHuntingMeshCycleBevel.Left = numberOfLeft
        txbHuntingMeshCycleBevel.Width = defaultWidth * 2
        txbHuntingMeshCycleBevel.Height = defaultHeight
        With txbHuntingMeshCycleBevel
            .Components.Add(objAPBevel01)
            .PropertyName = "HuntingMeshCycleBevel"
        End With

        Dim lblHuntingMeshCycleBevel As New LabelKC
        colBevelExpHunting.Add(lblHuntingMeshCycleBevel)
        lblHuntingMeshCycleBevel.Text = objOptions.Language.Hunting_Mesh_Cycle.ToString & ":"
        lblHuntingMeshCycleBevel.PropertyName = "Hunting_Mesh_Cycle"
        lblHuntingMeshCycleBevel.Top = columnY + 3
        lblHuntingMeshCycleBevel.Left = numberOfLeft - 150

        columnY += columnSpacingY * 1.5
        Dim txbCommonsBevel As New TextBoxKC
        colBevelExpHunting.Add(txbCommonsBevel)
        txbCommonsBevel.IsReadOnly = True
        txbCommonsBevel.Text = ""
        txbCommonsBevel.Top = columnY
        txbCommonsBevel.Left = numberOfLeft
        txbCommonsBevel.Width = defaultWidth * 2
        txbCommonsBevel.Height = defaultHeight
        With txbCommonsBevel
            .Components.Add(objAPBevel02)
            .PropertyName = "CommonsBevel"

        End With

        Dim lblCommonsBevel As New LabelKC
        colBevelExpHunting.Add(lblCommonsBevel)
        lblCommonsBevel.Text = objOptions.Language.Common_Factors.ToString & ":"
        lblCommonsBevel.PropertyName = "Common_Factors"
        lblCommonsBevel.Top = columnY + 3
        lblCommonsBevel.Left = numberOfLeft - 150

        columnY += columnSpacingY * 1.5
        ' The pinion RPM is the only editable field here. It is registered with both objAPBevel01
        ' and objAPBevel02, so a value typed here reaches both calculation objects.
        Dim txbRPM_Bevel01 As New TextBoxKC
        colBevelExpHunting.Add(txbRPM_Bevel01)
        txbRPM_Bevel01.IsReadOnly = False
        txbRPM_Bevel01.Text = ""
        txbRPM_Bevel01.Top = columnY
        txbRPM_Bevel01.Left = numberOfLeft
        txbRPM_Bevel01.Width = defaultWidth * 2
        txbRPM_Bevel01.Height = defaultHeight

        With txbRPM_Bevel01
            .Components.Add(objAPBevel01)
            .Components.Add(objAPBevel02)
            .PropertyName = "RPM_Bevel01"
        End With

        Dim lblRPMBevel As New LabelKC
        colBevelExpHunting.Add(lblRPMBevel)
        lblRPMBevel.Text = objOptions.Language.Pinion_RPM.ToString & ":"
        lblRPMBevel.PropertyName = "Pinion_RPM"
        lblRPMBevel.Top = columnY + 3
        lblRPMBevel.Left = numberOfLeft - 150

        columnY += columnSpacingY * 1.5
        ' The tooth frequency result is bound to objAPBevel01, like the determination and mesh
        ' cycle boxes above it.
        Dim txbToothFrequencyBevel As New TextBoxKC
        colBevelExpHunting.Add(txbToothFrequencyBevel)
        txbToothFrequencyBevel.IsReadOnly = True
        txbToothFrequencyBevel.Text = ""
        txbToothFrequencyBevel.Top = columnY
        txbToothFrequencyBevel.Left = numberOfLeft
        txbToothFrequencyBevel.Width = defaultWidth * 2
        txbToothFrequencyBevel.Height = defaultHeight
        With txbToothFrequencyBevel
            .Components.Add(objAPBevel01)
            .PropertyName = "ToothFrequencyBevel"
        End With

        Dim lblToothFrequencyBevel As New LabelKC
        colBevelExpHunting.Add(lblToothFrequencyBevel)
        lblToothFrequencyBevel.Text = objOptions.Language.Frequency.ToString & ":"
        lblToothFrequencyBevel.PropertyName = "Frequency"
        lblToothFrequencyBevel.Top = columnY + 3
        lblToothFrequencyBevel.Left = numberOfLeft - 150

    End Sub

    ''' <summary>
    ''' Fills colBevelExpDIN with a two-column pinion/gear grid. The grid has a series selector and
    ''' a read-only result row for the allowance, then the same pair for the tolerance. Captions sit
    ''' in a 200-wide column to the left.
    ''' </summary>
    Public Sub CreateControlsBevelDIN3967()

        Dim lblDIN3967 As New LabelKC
        colBevelExpDIN.Add(lblDIN3967)
        ' The title appends um, the unit string shared by the module, so the heading shows the
        ' unit of the values below.
        lblDIN3967.Text = "DIN 3967 Allowance and Tolerance, " & um
        ' Uses the same centring formula as the hunting title, so all panel titles line up at the
        ' same x.
        lblDIN3967.Left = intFormWidthStandard(1) + (intFormWidthStandard(2) - intFormWidthStandard(1)) / 2 - 10
        lblDIN3967.Top = 40
        lblDIN3967.FontSize = 16
        lblDIN3967.Text_Alignment = TextAlignment.Center
        lblDIN3967.VisibleEnabledOnExpandedOnly = True

        ' Sets the column geometry. With intFormWidthStandard(1) = 100 and defaultWidth = 80,
        ' column1X = 100 + 200 - 25 = 275 and column2X = 275 + 80 + 5 = 360. Captions then start
        ' at 275 - 200 = 75.
        Dim column1Width As Short = 200
        Dim column2Width As Short = defaultWidth
        Dim column1X As Short = intFormWidthStandard(1) + column1Width - 25
        Dim column2X As Short = column1X + column2Width + 5

        ''     ''     ''         Calculated Values (Blue)
        columnY = 70

        ''     ''     ''         Bevel DIN 3967 Allowance Tolerance Header

        Dim lblHeaderPinion As New LabelKC
        ' The headers are shifted right by half a default width from their column's left edge so
        ' the centred text sits over the box below.
        colBevelExpDIN.Add(lblHeaderPinion)
        lblHeaderPinion.Text = objOptions.Language.PINION.ToString
        lblHeaderPinion.PropertyName = "PINION"
        lblHeaderPinion.Left = column1X + defaultWidth / 2
        lblHeaderPinion.Top = columnY
        lblHeaderPinion.FontSize = 14
        lblHeaderPinion.Text_Alignment = TextAlignment.Center

        Dim lblHeaderGear As New LabelKC
        colBevelExpDIN.Add(lblHeaderGear)
        lblHeaderGear.Text = objOptions.Language.GEAR.ToString
        lblHeaderGear.PropertyName = "GEAR"
        lblHeaderGear.FontSize = 14
        lblHeaderGear.Left = column2X + defaultWidth / 2
        lblHeaderGear.Top = columnY
        lblHeaderGear.Text_Alignment = TextAlignment.Center

        ''     ''     ''         Series Allowance

        columnY += columnSpacingY
        Dim lblDINAllowanceSeries As New LabelKC
        colBevelExpDIN.Add(lblDINAllowanceSeries)


        ' The caption text is read through Default1.objOptions, while the title and headers use
        ' objOptions directly.
        lblDINAllowanceSeries.Text = Default1.objOptions.Language.Series_Allowance.ToString & ":"
        lblDINAllowanceSeries.PropertyName = "Series_Allowance"
        lblDINAllowanceSeries.Left = column1X - column1Width
        lblDINAllowanceSeries.Top = columnY + 3

        ' Pinion series selector. It is bound to objBevel01 and tagged as pinion, so the shared
        ' PropertyName resolves against the pinion object.
        Dim cmbDIN3967_AllowanceSeriesPinion As New ComboBoxKC
        colBevelExpDIN.Add(cmbDIN3967_AllowanceSeriesPinion)
        With cmbDIN3967_AllowanceSeriesPinion
            .Left = column1X
            .Top = columnY
            .Width = column2Width
            .Height = defaultHeight

            .Items.Clear()
            ' Only enum members whose value is below 200 become items. Members at 200 or above
            ' never appear in the list, and the enum's own value order sets the item order.
            For Each v In [Enum].GetValues(GetType(Spur.DINAllowanceSeries))
                If v < 200 Then .Items.Add(v)
            Next

            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion

            .PropertyName = "DIN3967_AllowanceSeries"
            .FontStyle = FontStyle.Regular
        End With

        ' Gear counterpart in the second column, bound to objBevel02. It keeps the same
        ' PropertyName as the pinion combo.
        Dim cmbDIN3967_AllowanceSeriesGear As New ComboBoxKC
        colBevelExpDIN.Add(cmbDIN3967_AllowanceSeriesGear)
        With cmbDIN3967_AllowanceSeriesGear
            .Left = column2X
            .Top = columnY
            .Width = column2Width
            .Height = defaultHeight

            .Items.Clear()
            For Each v In [Enum].GetValues(GetType(Bevel.DINAllowanceSeries))
                If v < 200 Then .Items.Add(v)
            Next

            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear

            .PropertyName = "DIN3967_AllowanceSeries"
            .FontStyle = FontStyle.Regular
        End With

        ''     ''     ''         Upper_Tooth_Thickness_Allowance
        columnY += columnSpacingY
        Dim lblUpperToothThicknessAllowance As New LabelKC
        colBevelExpDIN.Add(lblUpperToothThicknessAllowance)
        lblUpperToothThicknessAllowance.Text = Default1.objOptions.Language.Upper_Tooth_Thickness_Allowance.ToString & ":"
        lblUpperToothThicknessAllowance.PropertyName = "Upper_Tooth_Thickness_Allowance"
        lblUpperToothThicknessAllowance.Top = columnY + 3
        lblUpperToothThicknessAllowance.Left = column1X - column1Width

        ' Read-only result box. It is filled from the bound object's property named by
        ' PropertyName, and the user cannot type in it.
        Dim txbDIN3967UpperToothThicknessAllowancePinion As New TextBoxKC
        colBevelExpDIN.Add(txbDIN3967UpperToothThicknessAllowancePinion)
        With txbDIN3967UpperToothThicknessAllowancePinion
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = column1X
            .Width = column2Width
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "intDIN3967UpperToothThicknessAllowance"
        End With

        Dim txbDIN3967UpperToothThicknessAllowanceGear As New TextBoxKC
        colBevelExpDIN.Add(txbDIN3967UpperToothThicknessAllowanceGear)
        With txbDIN3967UpperToothThicknessAllowanceGear
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = column2X
            .Width = column2Width
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "intDIN3967UpperToothThicknessAllowance"
        End With


        ''     ''     ''         Series Tolerance
        columnY += columnSpacingY
        ' Advancing twice leaves an empty row between the allowance group and the tolerance group.
        columnY += columnSpacingY
        Dim lblDINToleranceSeries As New LabelKC
        colBevelExpDIN.Add(lblDINToleranceSeries)
        lblDINToleranceSeries.Text = Default1.objOptions.Language.Series_Tolerance.ToString & ":"
        lblDINToleranceSeries.PropertyName = "Series_Tolerance"
        lblDINToleranceSeries.Left = column1X - column1Width
        lblDINToleranceSeries.Top = columnY + 3

        Dim cmbDIN3967_ToleranceSeriesPinion As New ComboBoxKC
        colBevelExpDIN.Add(cmbDIN3967_ToleranceSeriesPinion)
        With cmbDIN3967_ToleranceSeriesPinion
            .Left = column1X
            .Top = columnY
            .Width = column2Width
            .Height = defaultHeight

            .Items.Clear()
            ' Uses the same below-200 filter as the allowance selectors, so the two series lists
            ' are trimmed by one rule.
            For Each v In [Enum].GetValues(GetType(Bevel.DINToleranceSeries))
                If v < 200 Then .Items.Add(v)
            Next

            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "DIN3967_ToleranceSeries"
            .FontStyle = FontStyle.Regular
        End With

        Dim cmbDIN3967_ToleranceSeriesGear As New ComboBoxKC
        colBevelExpDIN.Add(cmbDIN3967_ToleranceSeriesGear)
        With cmbDIN3967_ToleranceSeriesGear
            .Left = column2X
            .Top = columnY
            .Width = column2Width
            .Height = defaultHeight

            .Items.Clear()
            For Each v In [Enum].GetValues(GetType(Bevel.DINToleranceSeries))
                If v < 200 Then .Items.Add(v)
            Next

            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "DIN3967_ToleranceSeries"
            .FontStyle = FontStyle.Regular
        End With

        ''     ''     ''         Tooth_Thickness_Tolerance

        columnY += columnSpacingY
        Dim lblToothThicknessTolerance As New LabelKC
        colBevelExpDIN.Add(lblToothThicknessTolerance)
        lblToothThicknessTolerance.Text = Default1.objOptions.Language.Tooth_Thickness_Tolerance.ToString & ":"
        lblToothThicknessTolerance.PropertyName = "Tooth_Thickness_Tolerance"
        lblToothThicknessTolerance.Top = columnY + 3
        lblToothThicknessTolerance.Left = column1X - column1Width

        ' Read-only tolerance result for the pinion, on the row just under the tolerance selector.
        Dim txbDIN3967_ToothThicknessTolerancePinion As New TextBoxKC
        colBevelExpDIN.Add(txbDIN3967_ToothThicknessTolerancePinion)
        With txbDIN3967_ToothThicknessTolerancePinion
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = column1X
            .Width = column2Width
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "intDIN3967_ToothThicknessTolerance"
        End With

        Dim txbDIN3967_ToothThicknessToleranceGear As New TextBoxKC
        colBevelExpDIN.Add(txbDIN3967_ToothThicknessToleranceGear)
        With txbDIN3967_ToothThicknessToleranceGear
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = column2X
            .Width = column2Width
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "intDIN3967_ToothThicknessTolerance"
        End With

        ' The final step leaves columnY one row below the last control, for any code that reads
        ' the shared value after this builder.
        columnY += columnSpacingY
    End Sub

    Public Sub CreateControlsBevelOptions()
    End Sub

    ''' <summary>
    ''' Fills colBevelExpCrowning with a pinion/gear grid. It holds a crowning type selector and
    ''' editable drop and radius fields, and every data control is flagged IsPROFeature.
    ''' </summary>
    Public Sub CreateControlsBevelCrowning()

        Dim lblCrowning As New LabelKC
        colBevelExpCrowning.Add(lblCrowning)
        lblCrowning.Text = objOptions.Language.Lead_Crowning.ToString
        lblCrowning.PropertyName = "Lead_Crowning"
        lblCrowning.Left = intFormWidthStandard(1) + (intFormWidthStandard(2) - intFormWidthStandard(1)) / 2 - 10
        lblCrowning.Top = 40
        lblCrowning.FontSize = 16
        lblCrowning.Text_Alignment = TextAlignment.Center
        lblCrowning.VisibleEnabledOnExpandedOnly = True

        ' Uses the same caption offset as the hunting panel: boxes at form column 1 + 150,
        ' captions 150 to their left.
        Dim numberOfLeft As Short = intFormWidthStandard(1) + 150
        ' The gear column sits one columnSpacingX to the right of the pinion column. Both columns
        ' use defaultWidth, so columnSpacingX must be at least that width or the boxes overlap.
        Dim column2X As Short = numberOfLeft + columnSpacingX
        columnY = 80

        Dim lblHeaderPinion As New LabelKC
        colBevelExpCrowning.Add(lblHeaderPinion)
        lblHeaderPinion.Text = objOptions.Language.PINION.ToString
        lblHeaderPinion.PropertyName = "PINION"
        lblHeaderPinion.Left = numberOfLeft + defaultWidth / 2
        lblHeaderPinion.Top = columnY
        lblHeaderPinion.FontSize = 14
        lblHeaderPinion.Text_Alignment = TextAlignment.Center

        Dim lblHeaderGear As New LabelKC
        colBevelExpCrowning.Add(lblHeaderGear)
        lblHeaderGear.Text = objOptions.Language.GEAR.ToString
        lblHeaderGear.PropertyName = "GEAR"
        lblHeaderGear.FontSize = 14
        lblHeaderGear.Left = column2X + defaultWidth / 2
        lblHeaderGear.Top = columnY
        lblHeaderGear.Text_Alignment = TextAlignment.Center

        ' Subtracting zero leaves a plain single row step from the header row, at 80 +
        ' columnSpacingY.
        columnY += columnSpacingY - 0

        ' The crowning controls carry IsPROFeature, unlike the hunting and DIN controls.
        Dim cmbTypeOfCrowningPinion As New ComboBoxKC
        colBevelExpCrowning.Add(cmbTypeOfCrowningPinion)
        With cmbTypeOfCrowningPinion

            .IsPROFeature = True
            .Left = numberOfLeft
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight

            .Items.Clear()
            ' counter starts at 0 and is raised before the test, so counts 1, 2 and 3 pass and
            ' only the first three Spur.Crowning values in enum order become items. The loop still
            ' visits every member but adds nothing after the third.
            Dim counter As Short
            For Each v In [Enum].GetValues(GetType(Spur.Crowning))
                counter += 1
                If counter < 4 Then
                    .Items.Add(v)
                End If

            Next

            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Lead_Crowning_Type"
            .FontStyle = FontStyle.Regular
        End With

        Dim lblTypeOfCrowning As New LabelKC
        colBevelExpCrowning.Add(lblTypeOfCrowning)
        lblTypeOfCrowning.Text = objOptions.Language.Type_of_Crowning.ToString & ":"
        lblTypeOfCrowning.PropertyName = "Type_of_Crowning"
        lblTypeOfCrowning.Top = columnY + 3
        lblTypeOfCrowning.Left = numberOfLeft - 150

        Dim cmbTypeOfCrowningGear As New ComboBoxKC
        colBevelExpCrowning.Add(cmbTypeOfCrowningGear)
        With cmbTypeOfCrowningGear
            .IsPROFeature = True
            .Left = column2X
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight

            .Items.Clear()
            ' A new counter is declared inside this With block, so it starts again at 0 and the
            ' gear list gets the same three entries as the pinion list.
            Dim counter As Short
            For Each v In [Enum].GetValues(GetType(Spur.Crowning))
                counter += 1
                If counter < 4 Then
                    .Items.Add(v)
                End If
            Next

            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Lead_Crowning_Type"
            .FontStyle = FontStyle.Regular
        End With

        columnY += columnSpacingY
        ' The crowning rows get 10 extra on top of the row step, so they are spaced wider than the
        ' DIN rows.
        columnY += 10

        ' Drop and radius boxes are editable inputs, unlike the DIN results. The pinion box writes
        ' through objBevel01 and the gear box through objBevel02 under the same PropertyName.
        Dim txbLeadCrowningDropPinion As New TextBoxKC
        colBevelExpCrowning.Add(txbLeadCrowningDropPinion)
        With txbLeadCrowningDropPinion
            .IsReadOnly = False
            .IsPROFeature = True
            .Text = ""
            .Top = columnY
            .Left = numberOfLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Lead_Crowning_Drop"
        End With

        Dim lblLeadCrowningDrop As New LabelKC
        colBevelExpCrowning.Add(lblLeadCrowningDrop)
        lblLeadCrowningDrop.Text = objOptions.Language.Crowning_Drop.ToString & ":"
        lblLeadCrowningDrop.PropertyName = "Crowning_Drop"
        lblLeadCrowningDrop.Top = columnY + 3
        lblLeadCrowningDrop.Left = numberOfLeft - 150

        Dim txbLeadCrowningDropGear As New TextBoxKC
        colBevelExpCrowning.Add(txbLeadCrowningDropGear)
        With txbLeadCrowningDropGear
            .IsReadOnly = False
            .IsPROFeature = True
            .Text = ""
            .Top = columnY
            .Left = column2X
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Lead_Crowning_Drop"
        End With

        columnY += columnSpacingY
        columnY += 10

        ' The radius row mirrors the drop row. It has an editable pinion box, a caption, then an
        ' editable gear box, all on the same columnY.
        Dim txbLeadCrowningRadiusPinion As New TextBoxKC
        colBevelExpCrowning.Add(txbLeadCrowningRadiusPinion)
        With txbLeadCrowningRadiusPinion
            .IsReadOnly = False
            .IsPROFeature = True
            .Text = ""
            .Top = columnY
            .Left = numberOfLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Lead_Crowning_Radius"
        End With

        Dim lblLeadCrowningRadius As New LabelKC
        colBevelExpCrowning.Add(lblLeadCrowningRadius)
        lblLeadCrowningRadius.Text = objOptions.Language.Crowning_Radius.ToString & ":"
        lblLeadCrowningRadius.PropertyName = "Crowning_Radius"
        lblLeadCrowningRadius.Top = columnY + 3
        lblLeadCrowningRadius.Left = numberOfLeft - 150

        Dim txbLeadCrowningRadiusGear As New TextBoxKC
        colBevelExpCrowning.Add(txbLeadCrowningRadiusGear)
        With txbLeadCrowningRadiusGear
            .IsReadOnly = False
            .IsPROFeature = True
            .Text = ""
            .Top = columnY
            .Left = column2X
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Lead_Crowning_Radius"
        End With

        ' These final increments move columnY past the radius row, so the shared value ends one
        ' padded row below the last control.
        columnY += columnSpacingY
        columnY += 10

    End Sub

#End Region

End Module
