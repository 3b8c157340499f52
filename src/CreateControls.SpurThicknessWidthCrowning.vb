' Builds the controls for three expanded spur pages: tooth thickness with hob protuberance, space
' width, and crowning. Each method fills its own collection with labels and fields in display
' order, from a centered title down to the last row. A running vertical cursor, columnY, lives
' outside these methods; each method resets it to 80, so they do not depend on the order they are
' called in. Every field row has a pinion field and a gear field. The two share one PropertyName
' and differ only in the gear object passed to Components.Add (objSpurGear1 or objSpurGear2) and
' in the ForPinionGearBoth tag. Captions go in a left column, and each row advances columnY by
' columnSpacingY, sometimes plus 10.
Imports GearTrax.Enumerations
Imports Microsoft.VisualBasic.CompilerServices

Partial Module CreateControls
    ''' <summary>
    ''' Fills colSpurExpToothThickness with the tooth thickness rows (transverse, normal, normal
    ''' minimum and tolerance), which are all read-only. It then adds a separate hob protuberance
    ''' block whose fields can be edited and are flagged as PRO features.
    ''' </summary>
    Public Sub CreateControlsSpurToothThickness()
        '    '################# Tooth Thickness #################

        'COLUMN 1
        Dim CurrentControl As LabelKC
        ' COLUMN 1
        CurrentControl = New LabelKC
        ' The page title is added first, so it is always item 1 of the collection, ahead of every
        ' row below it.
        colSpurExpToothThickness.Add(CurrentControl)
        CurrentControl.Text = objOptions.Language.Tooth_Thickness_and_Hob_Protuberance.ToString
        CurrentControl.PropertyName = "Tooth_Thickness_and_Hob_Protuberance"
        ' Centers the title between the first two entries of intFormWidthStandard, then shifts it
        ' 10 left; for entries 100 and 700 this gives 100 + 300 - 10 = 390.
        CurrentControl.Left = intFormWidthStandard(1) + ((intFormWidthStandard(2) - intFormWidthStandard(1)) / 2) - 10
        CurrentControl.Top = 40
        CurrentControl.FontSize = 16
        CurrentControl.Text_Alignment = TextAlignment.Center
        ' Only the page title sets VisibleEnabledOnExpandedOnly; none of the row labels or fields
        ' set it.
        CurrentControl.VisibleEnabledOnExpandedOnly = True

        Dim columnXPinion As Short
        Dim columnXGear As Short

        ' The pinion field column sits 150 right of intFormWidthStandard(1), leaving that 150-wide
        ' strip for captions, whose Left is columnXPinion - 150, which is intFormWidthStandard(1)
        ' itself.
        columnXPinion = intFormWidthStandard(1) + 150
        ' The gear column is one columnSpacingX to the right of the pinion column, so both columns
        ' move if the pinion column moves.
        columnXGear = columnXPinion + columnSpacingX

        ' Resets the shared cursor; every Top in this method is derived from this 80 plus whole
        ' multiples of columnSpacingY and a few fixed 10-unit gaps.
        columnY = 80

        'PINION GEAR LABEL ############################################
        CurrentControl = New LabelKC
        colSpurExpToothThickness.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.Tooth_Thickness.ToString
            .PropertyName = "Tooth_Thickness"
            ' Subheadings start 10 further left than the row captions, at intFormWidthStandard(1)
            ' - 10.
            .Left = columnXPinion - 150 - 10
            .Top = columnY
            .FontSize = 14
        End With

        ' The PINION and GEAR column headings come one row below the subheading; with
        ' columnSpacingY = 30 they sit at 110.
        columnY = columnY + columnSpacingY

        'Pinion & GEAR LABEL #################################################
        CurrentControl = New LabelKC
        colSpurExpToothThickness.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.PINION.ToString
            .PropertyName = "PINION"
            ' Left lands on the horizontal midpoint of the pinion field below (columnXPinion plus
            ' half of defaultWidth), and the heading is center-aligned.
            .Left = columnXPinion + defaultWidth / 2
            .Top = columnY
            .FontSize = 14
            .Text_Alignment = TextAlignment.Center
        End With

        CurrentControl = New LabelKC
        colSpurExpToothThickness.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.GEAR.ToString
            .PropertyName = "GEAR"
            .FontSize = 14
            ' Same midpoint rule as the pinion heading, applied to the gear column.
            .Left = columnXGear + defaultWidth / 2
            .Top = columnY
            .Text_Alignment = TextAlignment.Center
        End With

        columnY = columnY + columnSpacingY

        'transverse TOOTH Thickness ############################################
        colSpurExpToothThickness.Add(txtSpurTransversep)
        ' This field is a named control, so other code can reach it directly. The anonymous
        ' TextBoxKC fields later in this method can only be reached through the collection.
        With txtSpurTransversep
            ' Thickness values are shown, not typed in, so the row is read-only and starts empty.
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnXPinion
            .Width = defaultWidth
            .Height = defaultHeight
            ' Ties this field to the pinion gear object. The PropertyName below names which of its
            ' values the field stands for.
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Tooth_Thickness"
        End With
        '##################

        CurrentControl = New LabelKC
        colSpurExpToothThickness.Add(CurrentControl)
        With CurrentControl
            ' The caption text comes from the language options with a colon appended, and its
            ' PropertyName repeats the language key.
            .Text = objOptions.Language.Transverse.ToString & ":"
            .PropertyName = "Transverse"
            ' Captions sit 3 below their row's field Top, so the text lines up vertically with the
            ' field on the same row.
            .Top = columnY + 3
            .Left = columnXPinion - 150
        End With

        ' Gear counterpart of the transverse row, at the same Top but in the gear column and bound
        ' to objSpurGear2.
        colSpurExpToothThickness.Add(txtSpurTransverseg)
        With txtSpurTransverseg
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnXGear
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Tooth_Thickness"
        End With

        'normal TOOTH Thickness ############################################
        columnY = columnY + columnSpacingY

        ' NORMAL
        ' extra space
        columnY = columnY + 10

        ' Normal row Top is 80 + 3 × columnSpacingY + 10; with spacing 30 that is 180, one row
        ' plus an extra 10 below the transverse row at 140.
        colSpurExpToothThickness.Add(txtSpurNormalp)
        With txtSpurNormalp
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnXPinion
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Tooth_Thickness_Normal"
        End With
        '##################

        CurrentControl = New LabelKC
        colSpurExpToothThickness.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.Normal.ToString & ":"
            .PropertyName = "Normal"
            .Top = columnY + 3
            .Left = columnXPinion - 150
        End With

        ' Gear counterpart of the normal row, sharing PropertyName "Tooth_Thickness_Normal" with
        ' the pinion field.
        colSpurExpToothThickness.Add(txtSpurNormalg)
        With txtSpurNormalg
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnXGear
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Tooth_Thickness_Normal"
        End With
        ' Moves the cursor past the normal row; the next statement adds the usual extra 10.
        columnY = columnY + columnSpacingY

        ' NORMAL
        ' extra space
        columnY = columnY + 10

        ' Normal minimum row at 80 + 4 × columnSpacingY + 20, which is 220 when spacing is 30.
        colSpurExpToothThickness.Add(txtSpurNormalMinp)
        With txtSpurNormalMinp
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnXPinion
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Tooth_Thickness_Minimum"
        End With
        '##################

        CurrentControl = New LabelKC
        colSpurExpToothThickness.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.Normal_Minimum.ToString & ":"
            .PropertyName = "Normal_Minimum"
            .Top = columnY + 3
            .Left = columnXPinion - 150
        End With

        colSpurExpToothThickness.Add(txtSpurNormalMing)
        With txtSpurNormalMing
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnXGear
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Tooth_Thickness_Minimum"
        End With
        columnY = columnY + columnSpacingY

        ' tolerance
        ' extra space
        columnY = columnY + 10

        ' From here on, the tooth thickness fields are created inline and have no named reference.
        colSpurExpToothThickness.Add(New TextBoxKC)
        ' Item(Count) fetches the control just added. This depends on the collection's indexing
        ' being 1-based, as the Visual Basic Collection's is.
        With DirectCast(colSpurExpToothThickness.Item(colSpurExpToothThickness.Count), TextBoxKC)
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnXPinion
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            ' Tolerance row at 80 + 5 × columnSpacingY + 30, which is 260 when spacing is 30.
            .PropertyName = "Tolerance_Tooth_Thickness"
        End With
        '##################

        CurrentControl = New LabelKC
        colSpurExpToothThickness.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.Tolerance.ToString & ":"
            .PropertyName = "Tolerance"
            .Top = columnY + 3
            .Left = columnXPinion - 150
        End With

        colSpurExpToothThickness.Add(New TextBoxKC)
        ' Same Item(Count) lookup: because the caption label was added in between, Count now
        ' points at this new gear field.
        With DirectCast(colSpurExpToothThickness.Item(colSpurExpToothThickness.Count), TextBoxKC)
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnXGear
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Tolerance_Tooth_Thickness"
        End With

        'LABEL ############################################
        columnY = columnY + columnSpacingY
        ' Three row advances in total leave a two-row blank gap before the hob protuberance
        ' heading; with spacing 30 the heading lands at 350, 90 below the tolerance row.
        columnY = columnY + columnSpacingY
        columnY = columnY + columnSpacingY

        CurrentControl = New LabelKC
        colSpurExpToothThickness.Add(CurrentControl)
        With CurrentControl
            ' The hob protuberance subheading uses the same 10-left offset as the tooth thickness
            ' subheading at the top of the page.
            .Text = objOptions.Language.Hob_Protuberance__PRO_Version_Only.ToString
            .PropertyName = "Hob_Protuberance__PRO_Version_Only"
            .Left = columnXPinion - 150 - 10
            .Top = columnY
            .FontSize = 14
        End With

        columnY = columnY + columnSpacingY

        'Pinion & GEAR LABEL #################################################
        CurrentControl = New LabelKC
        colSpurExpToothThickness.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.PINION.ToString
            .PropertyName = "PINION"
            ' These headings repeat the upper block's PINION and GEAR headings for the hob
            ' section, and are placed by the same midpoint rule.
            .Left = columnXPinion + defaultWidth / 2
            .Top = columnY
            .FontSize = 14
            .Text_Alignment = TextAlignment.Center
        End With

        CurrentControl = New LabelKC
        colSpurExpToothThickness.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.GEAR.ToString
            .PropertyName = "GEAR"
            .FontSize = 14
            .Left = columnXGear + defaultWidth / 2
            .Top = columnY
            .Text_Alignment = TextAlignment.Center
        End With

        ' Hob protuberance fields sit one row below their headings, at 410 when spacing is 30.
        columnY = columnY + columnSpacingY

        colSpurExpToothThickness.Add(New TextBoxKC)
        With DirectCast(colSpurExpToothThickness.Item(colSpurExpToothThickness.Count), TextBoxKC)
            ' Unlike the rows above, this field is editable, and IsPROFeature marks it as
            ' belonging to the PRO feature set.
            .IsReadOnly = False
            .IsPROFeature = True
            .Text = ""
            .Top = columnY
            .Left = columnXPinion
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Hob_Protuberance"
        End With

        CurrentControl = New LabelKC
        colSpurExpToothThickness.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.Hob_Protuberance.ToString & ":"
            .PropertyName = "Hob_Protuberance"
            .Top = columnY + 3
            .Left = columnXPinion - 150
        End With

        colSpurExpToothThickness.Add(New TextBoxKC)
        With DirectCast(colSpurExpToothThickness.Item(colSpurExpToothThickness.Count), TextBoxKC)
            ' The gear hob protuberance field mirrors the pinion one: editable, PRO-flagged, bound
            ' to objSpurGear2.
            .IsReadOnly = False
            .IsPROFeature = True
            .Text = ""
            .Top = columnY
            .Left = columnXGear
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Hob_Protuberance"
        End With

    End Sub
    ''' <summary>
    ''' Fills colSpurExpSpaceWidth with read-only space width rows (transverse, normal, normal
    ''' maximum, tolerance), using the same column positions and spacing as the tooth thickness
    ''' page.
    ''' </summary>
    Public Sub CreateControlsSpurSpaceWidth()
        '    '################# Space Width #################

        'COLUMN 1
        Dim CurrentControl As LabelKC
        ' COLUMN 1
        CurrentControl = New LabelKC
        colSpurExpSpaceWidth.Add(CurrentControl)
        CurrentControl.Text = objOptions.Language.Space_Width.ToString
        CurrentControl.PropertyName = "Space_Width"
        ' Same title centering as the tooth thickness page, so the titles of the two pages sit in
        ' the same spot.
        CurrentControl.Left = intFormWidthStandard(1) + ((intFormWidthStandard(2) - intFormWidthStandard(1)) / 2) - 10
        CurrentControl.Top = 40
        CurrentControl.FontSize = 16
        CurrentControl.Text_Alignment = TextAlignment.Center
        CurrentControl.VisibleEnabledOnExpandedOnly = True

        Dim columnXPinion As Short
        Dim columnXGear As Short

        ' Column positions are recomputed the same way locally, so this method does not rely on
        ' values left by another method.
        columnXPinion = intFormWidthStandard(1) + 150
        columnXGear = columnXPinion + columnSpacingX
        columnY = 80

        ' There is no subheading here, but the cursor still skips that row. This keeps the
        ' headings at 80 + columnSpacingY and every field row at the same Top as the matching
        ' tooth thickness row.
        columnY = columnY + columnSpacingY
        'Pinion & GEAR LABEL #################################################
        CurrentControl = New LabelKC
        colSpurExpSpaceWidth.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.PINION.ToString
            .PropertyName = "PINION"
            .Left = columnXPinion + defaultWidth / 2
            .Top = columnY
            .FontSize = 14
            .Text_Alignment = TextAlignment.Center
        End With

        CurrentControl = New LabelKC
        colSpurExpSpaceWidth.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.GEAR.ToString
            .PropertyName = "GEAR"
            .FontSize = 14
            .Left = columnXGear + defaultWidth / 2
            .Top = columnY
            .Text_Alignment = TextAlignment.Center
        End With

        columnY = columnY + columnSpacingY

        ' Transverse space width for the pinion, a named read-only field at 80 + 2 ×
        ' columnSpacingY.
        colSpurExpSpaceWidth.Add(txtTransverseSpaceWidthp)
        With txtTransverseSpaceWidthp
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnXPinion
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Space_Width"
        End With
        '##################

        CurrentControl = New LabelKC
        colSpurExpSpaceWidth.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.Transverse.ToString & ":"
            .PropertyName = "Transverse"
            .Top = columnY + 3
            .Left = columnXPinion - 150
        End With

        colSpurExpSpaceWidth.Add(txtTransverseSpaceWidthg)
        With txtTransverseSpaceWidthg
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnXGear
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Space_Width"
        End With

        columnY = columnY + columnSpacingY

        ' NORMAL
        ' extra space
        columnY = columnY + 10

        ' Normal space width row, again one row plus an extra 10 below the transverse row.
        colSpurExpSpaceWidth.Add(txtNormalSpaceWidthp)
        With txtNormalSpaceWidthp
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnXPinion
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Space_Width_Normal"
        End With
        '##################

        CurrentControl = New LabelKC
        colSpurExpSpaceWidth.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.Normal.ToString & ":"
            .PropertyName = "Normal"
            .Top = columnY + 3
            .Left = columnXPinion - 150
        End With

        colSpurExpSpaceWidth.Add(txtNormalSpaceWidthg)
        With txtNormalSpaceWidthg
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnXGear
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Space_Width_Normal"
        End With
        columnY = columnY + columnSpacingY

        ' NORMAL
        ' extra space
        columnY = columnY + 10

        ' This row holds the normal maximum, where the tooth thickness page holds a normal minimum
        ' in the same position.
        colSpurExpSpaceWidth.Add(txtNormalSpaceWidthMaxp)
        With txtNormalSpaceWidthMaxp
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnXPinion
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Space_Width_Maximum"
        End With
        '##################

        CurrentControl = New LabelKC
        colSpurExpSpaceWidth.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.Normal_Maximum.ToString & ":"
            .PropertyName = "Normal_Maximum"
            .Top = columnY + 3
            .Left = columnXPinion - 150
        End With

        colSpurExpSpaceWidth.Add(txtNormalSpaceWidthMaxg)
        With txtNormalSpaceWidthMaxg
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnXGear
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Space_Width_Maximum"
        End With
        columnY = columnY + columnSpacingY

        ' tolerance
        ' extra space
        columnY = columnY + 10

        ' Tolerance fields here are inline TextBoxKC controls reached through Item(Count), like
        ' those on the tooth thickness page.
        colSpurExpSpaceWidth.Add(New TextBoxKC)
        With DirectCast(colSpurExpSpaceWidth.Item(colSpurExpSpaceWidth.Count), TextBoxKC)
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnXPinion
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            ' This page's tolerance fields use PropertyName "Tolerance_Tooth_Thickness", the same
            ' name the tooth thickness tolerance fields use.
            .PropertyName = "Tolerance_Tooth_Thickness"
        End With
        '##################

        CurrentControl = New LabelKC
        colSpurExpSpaceWidth.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.Tolerance.ToString & ":"
            .PropertyName = "Tolerance"
            .Top = columnY + 3
            .Left = columnXPinion - 150
        End With

        colSpurExpSpaceWidth.Add(New TextBoxKC)
        With DirectCast(colSpurExpSpaceWidth.Item(colSpurExpSpaceWidth.Count), TextBoxKC)
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnXGear
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Tolerance_Tooth_Thickness"
        End With
    End Sub
    ''' <summary>
    ''' Fills colSpurExpCrowning with a crowning type selector, editable drop and radius fields, and
    ''' a sketch count spinner for each gear, with no subheading row.
    ''' </summary>
    Public Sub CreateControlsSpurCrowning()
        'COLUMN 1
        '################# Crowning #################

        Dim CurrentControl As LabelKC
        ' COLUMN 1
        CurrentControl = New LabelKC
        colSpurExpCrowning.Add(CurrentControl)
        CurrentControl.Text = objOptions.Language.Spur_Crowning.ToString
        CurrentControl.PropertyName = "Spur_Crowning"
        CurrentControl.Left = intFormWidthStandard(1) + ((intFormWidthStandard(2) - intFormWidthStandard(1)) / 2) - 10
        CurrentControl.Top = 40
        CurrentControl.FontSize = 16
        CurrentControl.Text_Alignment = TextAlignment.Center
        CurrentControl.VisibleEnabledOnExpandedOnly = True

        Dim columnXPinion As Short
        Dim columnXGear As Short

        columnXPinion = intFormWidthStandard(1) + 150
        columnXGear = columnXPinion + columnSpacingX
        ' The PINION and GEAR headings go directly at 80, one row higher than on the other two
        ' pages, because this page has no subheading.
        columnY = 80

        'Pinion & GEAR LABEL #################################################
        CurrentControl = New LabelKC
        colSpurExpCrowning.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.PINION.ToString
            .PropertyName = "PINION"
            .Left = columnXPinion + defaultWidth / 2
            .Top = columnY
            .FontSize = 14
            .Text_Alignment = TextAlignment.Center
        End With

        CurrentControl = New LabelKC
        colSpurExpCrowning.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.GEAR.ToString
            .PropertyName = "GEAR"
            .FontSize = 14
            .Left = columnXGear + defaultWidth / 2
            .Top = columnY
            .Text_Alignment = TextAlignment.Center
        End With

        '************************************

        columnY = columnY + columnSpacingY

        ' Type of Crowning
        Dim cboExpSpurTypeofCrowning As ComboBoxKC
        ' The crowning type selector is held only in a local variable; after this method returns,
        ' it is reachable only through colSpurExpCrowning.
        cboExpSpurTypeofCrowning = New ComboBoxKC
        colSpurExpCrowning.Add(cboExpSpurTypeofCrowning)

        With DirectCast(cboExpSpurTypeofCrowning, ComboBoxKC)
            ' The crowning type selectors are PRO-flagged, while the drop, radius and sketch
            ' fields below are not.
            .IsPROFeature = True
            .Left = columnXPinion
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            ' Clears the list first, then adds every value of the Spur.Crowning enum as the item
            ' object itself, so the values are not converted to localized strings.
            .Items.Clear()
            ' Enum.GetValues returns the members sorted by their underlying values, which sets the
            ' order the choices appear in.
            For Each crowningType As Object In [Enum].GetValues(GetType(Spur.Crowning))
                .Items.Add(crowningType)
            Next
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Crowning_Type"
            ' The selectors set FontStyle to Regular, which no other control on these three pages
            ' sets.
            .FontStyle = FontStyle.Regular
        End With
        'LABEL ############################################

        CurrentControl = New LabelKC
        colSpurExpCrowning.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.Type_of_Crowning.ToString & ":"
            .PropertyName = "Type_of_Crowning"
            .Top = columnY + 3
            .Left = columnXPinion - 150
        End With

        ' Type of Crowning
        Dim cboExpSpurTypeofCrowningGear = New ComboBoxKC
        ' Declared without As, so the type is inferred from New ComboBoxKC. This gear selector
        ' gets the same enum item list as the pinion one.
        colSpurExpCrowning.Add(cboExpSpurTypeofCrowningGear)
        With DirectCast(cboExpSpurTypeofCrowningGear, ComboBoxKC)
            .IsPROFeature = True
            .Left = columnXGear
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Items.Clear()
            For Each crowningType As Object In [Enum].GetValues(GetType(Spur.Crowning))
                .Items.Add(crowningType)
            Next
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Crowning_Type"
            .FontStyle = FontStyle.Regular
        End With

        '********************************************'

        columnY = columnY + columnSpacingY

        ' extra space
        columnY = columnY + 10

        'Crowning Drop
        colSpurExpCrowning.Add(New TextBoxKC)
        ' Crowning drop row at 80 + 2 × columnSpacingY + 10 (150 with spacing 30); editable,
        ' unlike the width and thickness pages.
        With DirectCast(colSpurExpCrowning.Item(colSpurExpCrowning.Count), TextBoxKC)
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = columnXPinion
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Crowning_Drop"
        End With
        '##################

        CurrentControl = New LabelKC
        colSpurExpCrowning.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.Crowning_Drop.ToString & ":"
            .PropertyName = "Crowning_Drop"
            .Top = columnY + 3
            .Left = columnXPinion - 150
        End With

        ' Gear crowning drop, editable and bound to objSpurGear2 under the same "Crowning_Drop"
        ' name.
        colSpurExpCrowning.Add(New TextBoxKC)
        With DirectCast(colSpurExpCrowning.Item(colSpurExpCrowning.Count), TextBoxKC)
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = columnXGear
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Crowning_Drop"
        End With

        columnY = columnY + columnSpacingY

        ' extra space
        columnY = columnY + 10



        'Crowning Radius
        colSpurExpCrowning.Add(New TextBoxKC)
        ' Crowning radius row one row plus 10 further down, at 190 when spacing is 30.
        With DirectCast(colSpurExpCrowning.Item(colSpurExpCrowning.Count), TextBoxKC)
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = columnXPinion
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Crowning_Radius"
        End With
        '##################

        CurrentControl = New LabelKC
        colSpurExpCrowning.Add(CurrentControl)
        With CurrentControl
            .Text = objOptions.Language.Crowning_Radius.ToString & ":"
            .PropertyName = "Crowning_Radius"
            .Top = columnY + 3
            .Left = columnXPinion - 150
        End With

        colSpurExpCrowning.Add(New TextBoxKC)
        With DirectCast(colSpurExpCrowning.Item(colSpurExpCrowning.Count), TextBoxKC)
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = columnXGear
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Crowning_Radius"
        End With

        columnY = columnY + columnSpacingY

        ' extra space
        columnY = columnY + 10

        'Crowning Sketches
        colSpurExpCrowning.Add(New NumericUpDownBoxKC)
        ' The sketch count uses a NumericUpDownBoxKC, and Item(Count) is cast to that type instead
        ' of TextBoxKC.
        With DirectCast(colSpurExpCrowning.Item(colSpurExpCrowning.Count), NumericUpDownBoxKC)
            .IsReadOnly = False
            ' Both sketch count controls start at 20 through intValue, instead of the empty text
            ' the other fields start with.
            .intValue = 20
            .Left = columnXPinion
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Crowning_Sketches"
            ' Both sketch spinners set TabIndex to 3; they are the only controls in these three
            ' methods that set a TabIndex.
            .TabIndex = 3
        End With
        '##################

        CurrentControl = New LabelKC
        colSpurExpCrowning.Add(CurrentControl)
        With CurrentControl
            ' The caption sets Left before Top, the reverse of the other captions; the position is
            ' the same either way.
            .Text = objOptions.Language.Crowning_Sketches.ToString & ":"
            .PropertyName = "Crowning_Sketches"
            .Left = columnXPinion - 150
            .Top = columnY + 3
        End With

        colSpurExpCrowning.Add(New NumericUpDownBoxKC)
        With DirectCast(colSpurExpCrowning.Item(colSpurExpCrowning.Count), NumericUpDownBoxKC)
            .IsReadOnly = False
            .intValue = 20
            .Left = columnXGear
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Crowning_Sketches"
            .TabIndex = 3
        End With

        ' The cursor is left below the last row, at 80 + 5 × columnSpacingY + 35 (265 with spacing
        ' 30). It keeps that value after the method returns, until the next method resets it.
        columnY = columnY + columnSpacingY

        ' extra space
        columnY = columnY + 5

    End Sub
End Module
