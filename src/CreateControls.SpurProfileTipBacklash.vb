' Builds the expanded-panel controls for three spur gear sections: profile modification above and
' below the pitch line, tooth tip radius, and backlash with tooth thickness. Each method creates
' LabelKC, ComboBoxKC and TextBoxKC objects, places them using the shared layout values
' intFormWidthStandard, columnSpacingX, columnSpacingY, defaultWidth and defaultHeight, and adds
' them to that section's collection. Input controls are bound through three settings: Components,
' ForPinionGearBoth and PropertyName. The left (pinion) column binds to objSpurGear1 and the right
' (gear) column to objSpurGear2. The module-level cursor columnY is shared by all three methods,
' and each method resets it to 80 before its first row, so they can run in any order. Option
' Strict Off allows the Double results of the `/` operator in the position sums to be assigned to
' layout properties without explicit conversion.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Module CreateControls


#Region "Create Spur Profile Modification Controls"
    Public Sub CreateControlsSpurProfileMod()
        ' Declared as Object because Enum.GetValues returns a plain Array of boxed values. It is
        ' reused by all four loops that fill the combo boxes, so each box holds the enum values
        ' themselves rather than strings.
        Dim i As Object

        Dim gtxLabel As New LabelKC
        colSpurExpProfileMod.Add(gtxLabel)
        ' Each label's text comes from the objOptions.Language member whose name matches the
        ' PropertyName set on the next line. The two must be changed together.
        gtxLabel.Text = objOptions.Language.Profile_Modification.ToString
        gtxLabel.PropertyName = "Profile_Modification"
        ' Centres the title between intFormWidthStandard(1) and (2), then nudges it 10 left. For
        ' example, with 300 and 900 the result is 300 + 600 / 2 - 10 = 590. CShort is applied to
        ' the difference before dividing, so a difference outside the Int16 range throws
        ' OverflowException.
        gtxLabel.Left = intFormWidthStandard(1) + CShort(intFormWidthStandard(2) - intFormWidthStandard(1)) / 2 - 10
        gtxLabel.Top = 40
        gtxLabel.FontSize = 16
        gtxLabel.Text_Alignment = TextAlignment.Center
        ' Only the section title gets this flag in this method, so it is the one control in the
        ' collection marked this way.
        gtxLabel.VisibleEnabledOnExpandedOnly = True

        ' Pinion inputs start 150 to the right of intFormWidthStandard(1), and gear inputs start
        ' columnSpacingX further right. The row labels at startComboBoxLeft - 150 therefore land
        ' exactly on intFormWidthStandard(1). For example, 300 gives labels at 300, pinion at 450
        ' and headings at 290.
        Dim startComboBoxLeft As Int16 = intFormWidthStandard(1) + 150
        Dim startTextBoxLeft As Int16 = startComboBoxLeft + columnSpacingX
        ' Starts the running vertical cursor below the title, which sits at 40. Each later row
        ' adds to columnY, so the order of statements below sets the order of rows on screen.
        columnY = 80

        Dim gtxLabelAbove As New LabelKC
        colSpurExpProfileMod.Add(gtxLabelAbove)
        gtxLabelAbove.Text = objOptions.Language.Modification_Above_Pitch_Line.ToString
        gtxLabelAbove.PropertyName = "Modification_Above_Pitch_Line"
        ' The subheading is pulled 10 left of the row labels so it stands out from the rows
        ' beneath it.
        gtxLabelAbove.Left = startComboBoxLeft - 150 - 10
        gtxLabelAbove.Top = columnY
        gtxLabelAbove.FontSize = 14

        ' Moves down one row so the pinion/gear column headers sit under the subheading.
        columnY = columnY + columnSpacingY
        '*****COLUMN HEADER PINION/GEAR******
        Dim gtxLabelPinion = New LabelKC
        colSpurExpProfileMod.Add(gtxLabelPinion)
        gtxLabelPinion.Text = objOptions.Language.PINION.ToString
        gtxLabelPinion.PropertyName = "PINION"
        ' The header is offset by half the input width from its column's left edge. With
        ' defaultWidth 100 it starts 50 in. Because `/` yields a Double, the sum is a Double
        ' before it is assigned.
        gtxLabelPinion.Left = startComboBoxLeft + (defaultWidth / 2)
        gtxLabelPinion.Top = columnY
        gtxLabelPinion.FontSize = 14
        gtxLabelPinion.Text_Alignment = TextAlignment.Center

        Dim gtxLableGear = New LabelKC
        colSpurExpProfileMod.Add(gtxLableGear)
        gtxLableGear.Text = objOptions.Language.GEAR.ToString
        gtxLableGear.PropertyName = "GEAR"
        gtxLableGear.FontSize = 14
        ' Mirrors the pinion header using the gear column origin, so both headers stay aligned if
        ' columnSpacingX changes.
        gtxLableGear.Left = startTextBoxLeft + (defaultWidth / 2)
        gtxLableGear.Top = columnY
        gtxLableGear.Text_Alignment = TextAlignment.Center

        '**********************************

        columnY = columnY + columnSpacingY

        '******************MODIFICATION ABOVE Pitch Line CONTENT********************
        Dim gtxComboBox As New ComboBoxKC
        ' The control is added to the collection before it is configured, so the collection order
        ' is creation order, not row order.
        colSpurExpProfileMod.Add(gtxComboBox)

        ' Items are loaded from ToothProfileModification in the order Enum.GetValues returns them,
        ' which is sorted by underlying value, not by declaration order.
        With gtxComboBox
            .Left = startComboBoxLeft
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Items.Clear()
            For Each i In System.Enum.GetValues(GetType(ToothProfileModification))
                .Items.Add(i)
            Next
            ' Binds this box to the pinion object. Together with ForPinionGearBoth and
            ' PropertyName, this is the only thing that separates it from the gear box, which uses
            ' the identical PropertyName.
            .Components.Add(objSpurGear1)

            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Modification_Profile_APL_Type"
            .FontStyle = System.Drawing.FontStyle.Regular
            ' IsPROFeature is set on every input in the profile and tip radius sections, but on
            ' nothing in the backlash section.
            .IsPROFeature = True
        End With

        Dim gtxLabel1 = New LabelKC
        colSpurExpProfileMod.Add(gtxLabel1)
        ' Row labels get a trailing colon. Titles and column headers do not.
        gtxLabel1.Text = objOptions.Language.Type_of_Modification.ToString & ":"
        gtxLabel1.PropertyName = "Type_of_Modification"
        ' Row labels sit 3 below the input's Top, which lines the text up with the input box on
        ' the same row.
        gtxLabel1.Top = columnY + 3
        gtxLabel1.Left = startComboBoxLeft - 150

        Dim gtxComboBox1 As New ComboBoxKC
        colSpurExpProfileMod.Add(gtxComboBox1)
        With gtxComboBox1
            .Left = startTextBoxLeft
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Items.Clear()
            For Each i In System.Enum.GetValues(GetType(ToothProfileModification))
                .Items.Add(i)
            Next
            ' The gear column repeats the pinion box but binds to objSpurGear2, so a change for
            ' one gear does not affect the other.
            .Components.Add(objSpurGear2)

            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Modification_Profile_APL_Type"
            .FontStyle = System.Drawing.FontStyle.Regular
            .IsPROFeature = True
        End With

        ' Row pitch in this section is columnSpacingY plus an extra 10 (the next line). With
        ' columnSpacingY 30, consecutive input rows are 40 apart.
        columnY = columnY + columnSpacingY



        columnY = columnY + 10

        Dim gtxTextBoxAmount As New TextBoxKC
        colSpurExpProfileMod.Add(gtxTextBoxAmount)
        With gtxTextBoxAmount
            .IsReadOnly = False
            ' Amount boxes start empty and are editable. Any value appears only through the
            ' binding to the gear object.
            .Text = ""
            .Top = columnY
            .Left = startComboBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            ' Amount, length and diameter each follow the same pattern: a pinion box, then the
            ' shared row label, then a gear box. All three use the APL prefix to mark them as the
            ' above-pitch-line set.
            .PropertyName = "Modification_Profile_APL_Amount"
            .IsPROFeature = True
        End With

        Dim gtxLabel2 = New LabelKC
        colSpurExpProfileMod.Add(gtxLabel2)
        gtxLabel2.Text = objOptions.Language.Amount_of_Modification.ToString & ":"
        gtxLabel2.PropertyName = "Amount_of_Modification"
        gtxLabel2.Top = columnY + 3
        gtxLabel2.Left = startComboBoxLeft - 150

        Dim gtxTextBoxAmount2 As New TextBoxKC
        colSpurExpProfileMod.Add(gtxTextBoxAmount2)
        With gtxTextBoxAmount2
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = startTextBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Modification_Profile_APL_Amount"
            .IsPROFeature = True
        End With

        columnY = columnY + columnSpacingY

        columnY = columnY + 10


        '******************Length À Controls********************
        Dim gtxTextBoxLA As New TextBoxKC
        ' The length row uses the same pinion/gear pairing as the amount row, bound to
        ' Modification_Profile_APL_Length.
        colSpurExpProfileMod.Add(gtxTextBoxLA)
        With gtxTextBoxLA
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = startComboBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Modification_Profile_APL_Length"
            .IsPROFeature = True
        End With

        Dim gtxLabel3 = New LabelKC
        colSpurExpProfileMod.Add(gtxLabel3)
        gtxLabel3.Text = objOptions.Language.Length_of_Modification.ToString & ":"
        gtxLabel3.PropertyName = "Length_of_Modification"
        gtxLabel3.Top = columnY + 3
        gtxLabel3.Left = startComboBoxLeft - 150

        Dim gtxTextBoxLA2 As New TextBoxKC
        colSpurExpProfileMod.Add(gtxTextBoxLA2)
        With gtxTextBoxLA2
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = startTextBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Modification_Profile_APL_Length"
            .IsPROFeature = True
        End With

        columnY = columnY + columnSpacingY

        columnY = columnY + 10


        '******************DIAMETER À POINT Controls********************
        Dim gtxTextBoxDA As New TextBoxKC
        ' The diameter row is the last row of the above-pitch-line block.
        colSpurExpProfileMod.Add(gtxTextBoxDA)
        With gtxTextBoxDA
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = startComboBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Modification_Profile_APL_Diameter"
            .IsPROFeature = True
        End With

        Dim gtxLabel4 = New LabelKC
        colSpurExpProfileMod.Add(gtxLabel4)
        gtxLabel4.Text = objOptions.Language.Diameter_of_Modification.ToString & ":"
        gtxLabel4.PropertyName = "Diameter_of_Modification"
        gtxLabel4.Top = columnY + 3
        gtxLabel4.Left = startComboBoxLeft - 150

        Dim gtxTextBoxDA2 As New TextBoxKC
        colSpurExpProfileMod.Add(gtxTextBoxDA2)
        With gtxTextBoxDA2
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = startTextBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Modification_Profile_APL_Diameter"
            .IsPROFeature = True
        End With

        ' Two row spacings plus 10 leave a blank gap before the below-pitch-line block. With
        ' columnSpacingY 30 that gap is 70.
        columnY = columnY + columnSpacingY
        columnY = columnY + columnSpacingY
        columnY = columnY + 10

        Dim gtxLabelAboveLine As New LabelKC
        colSpurExpProfileMod.Add(gtxLabelAboveLine)
        ' Starts the second block. From here on every input uses the BPL prefix, but otherwise
        ' matches its APL counterpart field for field.
        gtxLabelAboveLine.Text = objOptions.Language.Modification_Below_Pitch_Line.ToString & ":"
        gtxLabelAboveLine.PropertyName = "Modification_Below_Pitch_Line"
        gtxLabelAboveLine.Left = startComboBoxLeft - 150 - 10
        gtxLabelAboveLine.Top = columnY
        gtxLabelAboveLine.FontSize = 14

        columnY = columnY + columnSpacingY
        '*****COLUMN HEADER PINION/GEAR******
        Dim gtxLabelPinion1 = New LabelKC
        ' The column headers are repeated for the second block with the same "PINION" and "GEAR"
        ' property names, so the collection holds two labels with each name.
        colSpurExpProfileMod.Add(gtxLabelPinion1)
        gtxLabelPinion1.Text = objOptions.Language.PINION.ToString
        gtxLabelPinion1.PropertyName = "PINION"
        gtxLabelPinion1.Left = startComboBoxLeft + (defaultWidth / 2)
        gtxLabelPinion1.Top = columnY
        gtxLabelPinion1.FontSize = 14
        gtxLabelPinion1.Text_Alignment = TextAlignment.Center

        Dim gtxLableGear1 = New LabelKC
        colSpurExpProfileMod.Add(gtxLableGear1)
        gtxLableGear1.Text = objOptions.Language.GEAR.ToString
        gtxLableGear1.PropertyName = "GEAR"
        gtxLableGear1.FontSize = 14
        gtxLableGear1.Left = startTextBoxLeft + (defaultWidth / 2)
        gtxLableGear1.Top = columnY
        gtxLableGear1.Text_Alignment = TextAlignment.Center

        '**********************************

        columnY = columnY + (columnSpacingY - 0)


        ' The below-pitch-line type boxes use the same ToothProfileModification list as the above
        ' boxes, so both halves offer identical choices.
        Dim gtxComboBox2 As New ComboBoxKC
        colSpurExpProfileMod.Add(gtxComboBox2)

        With gtxComboBox2
            .Left = startComboBoxLeft
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Items.Clear()
            For Each i In System.Enum.GetValues(GetType(ToothProfileModification))
                .Items.Add(i)
            Next
            .Components.Add(objSpurGear1)

            .ForPinionGearBoth = PinionGearBoth.Pinion
            ' Pinion type below the pitch line. The gear box that follows shares this PropertyName
            ' and differs only in its component and ForPinionGearBoth.
            .PropertyName = "Modification_Profile_BPL_Type"
            .FontStyle = System.Drawing.FontStyle.Regular
            .IsPROFeature = True
        End With


        Dim gtxLabel5 = New LabelKC
        colSpurExpProfileMod.Add(gtxLabel5)
        gtxLabel5.Text = objOptions.Language.Type_of_Modification.ToString & ":"
        gtxLabel5.PropertyName = "Type_of_Modification"
        gtxLabel5.Top = columnY + 3
        gtxLabel5.Left = startComboBoxLeft - 150

        Dim gtxComboBox3 As New ComboBoxKC
        colSpurExpProfileMod.Add(gtxComboBox3)
        With gtxComboBox3
            .Left = startTextBoxLeft
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Items.Clear()
            For Each i In System.Enum.GetValues(GetType(ToothProfileModification))
                .Items.Add(i)
            Next
            .Components.Add(objSpurGear2)

            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Modification_Profile_BPL_Type"
            .FontStyle = System.Drawing.FontStyle.Regular
            .IsPROFeature = True
        End With

        columnY = columnY + columnSpacingY

        columnY = columnY + 10


        '******************Amount BELOW Pitch Line CONTENT********************
        '******************Amount À Controls********************
        Dim gtxTextBoxAmountB As New TextBoxKC
        ' The amount row below the pitch line, bound per gear to Modification_Profile_BPL_Amount.
        colSpurExpProfileMod.Add(gtxTextBoxAmountB)
        With gtxTextBoxAmountB
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = startComboBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Modification_Profile_BPL_Amount"
            .IsPROFeature = True
        End With

        Dim gtxLabel6 = New LabelKC
        colSpurExpProfileMod.Add(gtxLabel6)
        gtxLabel6.Text = objOptions.Language.Amount_of_Modification.ToString & ":"
        gtxLabel6.PropertyName = "Amount_of_Modification"
        gtxLabel6.Top = columnY + 3
        gtxLabel6.Left = startComboBoxLeft - 150

        Dim gtxTextBoxAmountB2 As New TextBoxKC
        colSpurExpProfileMod.Add(gtxTextBoxAmountB2)
        With gtxTextBoxAmountB2
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = startTextBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Modification_Profile_BPL_Amount"
            .IsPROFeature = True
        End With

        columnY = columnY + columnSpacingY

        columnY = columnY + 10

        '******************LENGTH Controls********************
        Dim gtxTextBoxLengthB As New TextBoxKC
        ' The length row below the pitch line, bound per gear to Modification_Profile_BPL_Length.
        colSpurExpProfileMod.Add(gtxTextBoxLengthB)
        With gtxTextBoxLengthB
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = startComboBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Modification_Profile_BPL_Length"
            .IsPROFeature = True
        End With

        Dim gtxLabel7 = New LabelKC
        colSpurExpProfileMod.Add(gtxLabel7)
        gtxLabel7.Text = objOptions.Language.Length_of_Modification.ToString & ":"
        gtxLabel7.PropertyName = "Length_of_Modification"
        gtxLabel7.Top = columnY + 3
        gtxLabel7.Left = startComboBoxLeft - 150

        Dim gtxTextBoxLengthB2 As New TextBoxKC
        colSpurExpProfileMod.Add(gtxTextBoxLengthB2)
        With gtxTextBoxLengthB2
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = startTextBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Modification_Profile_BPL_Length"
            .IsPROFeature = True
        End With
        ' Same 10 extra as the other rows. Keep these increments matched or the rows will drift
        ' out of even spacing.
        columnY = columnY + columnSpacingY
        columnY = columnY + 10


        '******************DIAMETER Controls********************
        Dim gtxTextBoxDiameterB As New TextBoxKC
        ' The diameter row below the pitch line, and the final row of this method.
        colSpurExpProfileMod.Add(gtxTextBoxDiameterB)
        With gtxTextBoxDiameterB
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = startComboBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Modification_Profile_BPL_Diameter"
            .IsPROFeature = True
        End With

        Dim gtxLabel8 = New LabelKC
        colSpurExpProfileMod.Add(gtxLabel8)
        gtxLabel8.Text = objOptions.Language.Diameter_of_Modification.ToString & ":"
        gtxLabel8.PropertyName = "Diameter_of_Modification"
        gtxLabel8.Top = columnY + 3
        gtxLabel8.Left = startComboBoxLeft - 150

        Dim gtxTextBoxDiameterB2 As New TextBoxKC
        colSpurExpProfileMod.Add(gtxTextBoxDiameterB2)
        With gtxTextBoxDiameterB2
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = startTextBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Modification_Profile_BPL_Diameter"
            .IsPROFeature = True
        End With
        ' columnY is left past the last row when the method ends. The next method resets it
        ' instead of continuing from here.
        columnY = columnY + columnSpacingY
        columnY = columnY + 10
    End Sub
#End Region

#Region "Create Spur Tip Radius Controls"
    ''' <summary>
    ''' Lays out a single row with one tip radius box per gear, under the same kind of centred title
    ''' as the profile section.
    ''' </summary>
    Public Sub CreateControlsSpurTipRadius()
        Dim gtxLabel As New LabelKC
        colSpurExpTipRadius.Add(gtxLabel)
        gtxLabel.Text = objOptions.Language.Tooth_Tip_Radius.ToString
        gtxLabel.PropertyName = "Tooth_Tip_Radius"
        gtxLabel.Left = intFormWidthStandard(1) + CShort(intFormWidthStandard(2) - intFormWidthStandard(1)) / 2 - 10
        gtxLabel.Top = 40
        gtxLabel.FontSize = 16
        gtxLabel.Text_Alignment = TextAlignment.Center

        ' As in the profile section, only the title carries this flag.
        gtxLabel.VisibleEnabledOnExpandedOnly = True

        Dim startComboBoxLeft As Int16 = intFormWidthStandard(1) + 150
        Dim startTextBoxLeft As Int16 = startComboBoxLeft + columnSpacingX
        ' This section has no subheading, so the pinion/gear headers go straight to the first
        ' cursor position at 80.
        columnY = 80
        '*****COLUMN HEADER PINION/GEAR******
        Dim gtxLabelPinion = New LabelKC
        colSpurExpTipRadius.Add(gtxLabelPinion)
        gtxLabelPinion.Text = objOptions.Language.PINION.ToString
        gtxLabelPinion.PropertyName = "PINION"
        gtxLabelPinion.Left = startComboBoxLeft + (defaultWidth / 2)
        gtxLabelPinion.Top = columnY
        gtxLabelPinion.FontSize = 14
        gtxLabelPinion.Text_Alignment = TextAlignment.Center

        Dim gtxLableGear = New LabelKC
        colSpurExpTipRadius.Add(gtxLableGear)
        gtxLableGear.Text = objOptions.Language.GEAR.ToString
        gtxLableGear.PropertyName = "GEAR"
        gtxLableGear.FontSize = 14
        gtxLableGear.Left = startTextBoxLeft + (defaultWidth / 2)
        gtxLableGear.Top = columnY
        gtxLableGear.Text_Alignment = TextAlignment.Center

        '**********************************
        columnY = columnY + (columnSpacingY - 0)

        ' The pinion tip radius box uses "Tooth_Tip_Radius" as its PropertyName, the same name as
        ' the title and the row label. It is told apart from the gear box only by its component
        ' and ForPinionGearBoth.
        Dim gtxTextBox As New TextBoxKC
        colSpurExpTipRadius.Add(gtxTextBox)
        With gtxTextBox
            .IsReadOnly = False
            ' IsPROFeature is set before position here, unlike the profile section, but the set of
            ' properties is the same.
            .IsPROFeature = True
            .Text = ""
            .Top = columnY
            .Left = startComboBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Tooth_Tip_Radius"
        End With

        Dim gtxLabel2 As New LabelKC
        colSpurExpTipRadius.Add(gtxLabel2)
        gtxLabel2.Text = objOptions.Language.Tooth_Tip_Radius.ToString & ":"
        gtxLabel2.PropertyName = "Tooth_Tip_Radius"
        ' The label offset of 3 matches the profile section's rows.
        gtxLabel2.Top = columnY + 3
        gtxLabel2.Left = startComboBoxLeft - 150

        Dim gtxTextBox2 As New TextBoxKC
        colSpurExpTipRadius.Add(gtxTextBox2)
        With gtxTextBox2
            .IsReadOnly = False
            .IsPROFeature = True
            .Text = ""
            .Top = columnY
            .Left = startTextBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            ' The gear box binds to objSpurGear2, completing the pinion/gear pair for this row.
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Tooth_Tip_Radius"
        End With
    End Sub
#End Region

#Region "Create Spur Backlash/Tooth Thickness Controls"
    ''' <summary>
    ''' Lays out a single column: one tooth thickness selector shared by both gears, then a
    ''' read-only backlash range display below it.
    ''' </summary>
    Public Sub CreateControlsSpurBacklash()
        Dim gtxLabel As New LabelKC
        colSpurExpBacklash.Add(gtxLabel)
        gtxLabel.Text = objOptions.Language.AGMA_Fine_Pitch_Backlash.ToString
        gtxLabel.PropertyName = "AGMA_Fine_Pitch_Backlash"
        gtxLabel.Left = intFormWidthStandard(1) + CShort(intFormWidthStandard(2) - intFormWidthStandard(1)) / 2 - 10
        gtxLabel.Top = 40
        gtxLabel.FontSize = 16
        gtxLabel.Text_Alignment = TextAlignment.Center

        gtxLabel.VisibleEnabledOnExpandedOnly = True

        Dim startComboBoxLeft As Int16 = intFormWidthStandard(1) + 150
        ' Input and output share one column. startTextBoxLeft equals startComboBoxLeft, so the
        ' read-only box lines up under the combo box and columnSpacingX is not used.
        Dim startTextBoxLeft As Int16 = startComboBoxLeft
        columnY = 80

        Dim gtxLabel1 = New LabelKC
        colSpurExpBacklash.Add(gtxLabel1)
        gtxLabel1.Text = objOptions.Language.Fine_Pitch.ToString
        gtxLabel1.PropertyName = "Fine_Pitch"
        ' These text-only group labels sit 13 below their row, while the field labels use 6. The
        ' cursor then advances a full row before the field they introduce.
        gtxLabel1.Top = columnY + 13
        gtxLabel1.Left = startComboBoxLeft - 150

        columnY = columnY + (columnSpacingY - 0)

        Dim gtxLabel2 = New LabelKC
        colSpurExpBacklash.Add(gtxLabel2)
        gtxLabel2.Text = objOptions.Language.Backlash_Designation.ToString & ":"
        gtxLabel2.PropertyName = "Backlash_Designation"
        ' A 6 offset, not the 3 used elsewhere, aligns this label with the combo box on the same
        ' row.
        gtxLabel2.Top = columnY + 6
        gtxLabel2.Left = startComboBoxLeft - 150

        Dim gtxComboBox1 As New ComboBoxKC
        colSpurExpBacklash.Add(gtxComboBox1)

        With gtxComboBox1
            .Left = startComboBoxLeft
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Items.Clear()

            Dim i As Object
            ' The choices come from Spur.ToothThicknessCode, not ToothProfileModification, in the
            ' order Enum.GetValues returns them.
            For Each i In System.Enum.GetValues(GetType(Spur.ToothThicknessCode))
                .Items.Add(i)
            Next

            ' Both gear objects are added and ForPinionGearBoth is Both. One selection of
            ' Code_Tooth_Thickness is therefore bound to pinion and gear at once, instead of
            ' through a separate control per gear.
            .Components.Add(objSpurGear1)
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "Code_Tooth_Thickness"
        End With

        ' Two row steps leave a blank row between the designation selector and the "Recommended"
        ' group label.
        columnY = columnY + (columnSpacingY)

        columnY = columnY + (columnSpacingY - 0)

        Dim gtxLabel4 = New LabelKC
        colSpurExpBacklash.Add(gtxLabel4)
        gtxLabel4.Text = objOptions.Language.Recommended.ToString
        gtxLabel4.PropertyName = "Recommended"
        gtxLabel4.Top = columnY + 13
        gtxLabel4.Left = startComboBoxLeft - 150

        ' The range field goes one row below its group label, mirroring the Fine_Pitch label and
        ' designation selector above.
        columnY = columnY + columnSpacingY

        Dim gtxLabel5 = New LabelKC
        colSpurExpBacklash.Add(gtxLabel5)
        gtxLabel5.Text = objOptions.Language.Backlash_Range.ToString & ":"
        gtxLabel5.PropertyName = "Backlash_Range"
        gtxLabel5.Top = columnY + 6
        gtxLabel5.Left = startComboBoxLeft - 150

        ' This is an output box. IsReadOnly is True and its width is twice the default, so the
        ' range text has room on one line.
        Dim gtxTextBox2 As New TextBoxKC
        colSpurExpBacklash.Add(gtxTextBox2)
        With gtxTextBox2
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = startTextBoxLeft
            .Width = defaultWidth * 2
            .Height = defaultHeight

            ' The only component is objAPSpurGear2, a different object from the two gear objects
            ' bound by the selector. No ForPinionGearBoth value is set for this box.
            .Components.Add(objAPSpurGear2)
            .PropertyName = "BacklashMesh"
        End With
    End Sub
#End Region

End Module
