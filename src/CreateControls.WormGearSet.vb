' Builds the worm gear set input screen by running five companion builders, then emptying the
' shared colControlsWormGears collection and refilling it with freshly positioned label and input
' pairs in three columns, plus a stack of side buttons. A running vertical cursor, columnY, is
' moved down after each row using the shared columnSpacingY and is reset to 45 at the top of each
' column. Every input control is given objWorm01 as a component and a PropertyName, while the side
' buttons get objFormControls instead. Label text comes from objOptions.Language with a trailing
' colon, so the screen follows the current language each time it is rebuilt.
Partial Module CreateControls

    ''' <summary>
    ''' Entry point for the worm gear set screen. It rebuilds the whole control list on every call,
    ''' so calling it again after a language or options change produces fresh captions and
    ''' positions.
    ''' </summary>
    Public Sub CreateControlsWormGearSet()
        ' The crowning, CAD, annotate, hub and inspect builders run first, before the collection
        ' below is cleared, so anything they add to colControlsWormGears itself would not survive
        ' this method.
        Call CreateControlsWormGearSetCrowning()
        Call CreateControlsWormGearSetCAD()
        Call CreateControlsWormGearSetAnnotate()
        Call CreateControlsWormGearSetHub()
        Call CreateControlsWormGearSetInspect()

        ' The Nothing check guards only the Clear; the Add calls that follow assume the collection
        ' already exists.
        If Not IsNothing(colControlsWormGears) Then colControlsWormGears.Clear()

        ' x is the left edge of the input controls in the first column, and labels sit w pixels to
        ' its left, so labels start at 170 - 150 = 20.
        Dim x As Int16 = 170
        ' columnY is shared state that every row below reads for Top and then advances, so the
        ' order of the blocks is the order of the rows on screen.
        columnY = 45          'Start at top of each column
        ' w is the label allowance; the first column uses 150, the second and the modifications
        ' columns use 120.
        Dim w As Int16 = 150

        ' The first four settings use a stacked layout: the label takes its own row at x - w, and
        ' the combo box goes on the next row at the same left edge.
        Dim lblStandard As New LabelKC
        colControlsWormGears.Add(lblStandard)
        ' Caption is the language entry converted to text with a colon appended, for example an
        ' entry reading Standard becomes "Standard:".
        lblStandard.Text = objOptions.Language.Gear_Standard.ToString & ":"
        lblStandard.PropertyName = "Gear_Standard"
        lblStandard.Top = columnY
        ' With x = 170 and w = 150 the label's Left is 20, the same edge used by the combo box
        ' below, so caption and list line up vertically.
        lblStandard.Left = x - w
        ' Advancing columnY here, before the combo box is placed, is what puts the combo box one
        ' row below its caption instead of beside it.
        columnY = columnY + columnSpacingY

        ' Combo box for the gear standard; its list is filled from an enumeration, so the choices
        ' follow that enum's members in declaration order.
        Dim cbxStandard As New ComboBoxKC
        colControlsWormGears.Add(cbxStandard)
        With cbxStandard
            .Left = x - w
            .Top = columnY
            ' Because the stacked combo box starts at x - w instead of x, it is widened by w so
            ' its right edge matches the text boxes, whose right edge is x + defaultWidth.
            .Width = defaultWidth + w
            .Height = defaultHeight

            .Items.Clear()
            ' Enum.GetValues returns the enum members themselves, so each item is an enum value
            ' rather than a string, and the list shows member names while keeping the typed value
            ' for selection.
            For Each i In System.Enum.GetValues(GetType(WormGearSet.Standards))
                .Items.Add(i)
            Next
            ' Attaching objWorm01 ties this combo box to the worm gear set object; PropertyName
            ' below identifies which of its settings the control stands for.
            .Components.Add(objWorm01)
            .PropertyName = "Gear_Standard"
            .FontStyle = FontStyle.Regular

        End With
        ' A stacked pair uses two rows: one spacing for the label and a second spacing here for
        ' the combo box itself.
        columnY = columnY + columnSpacingY
        ' The extra 5 pixels separate this setting from the next group visually; the same gap
        ' appears after each group throughout the screen.
        columnY = columnY + 5

        ' Gear system selector, built the same way as the standard selector: caption row, then
        ' full-width combo box filled from the GearSystem enum.
        Dim lblGearSystem As New LabelKC
        colControlsWormGears.Add(lblGearSystem)
        lblGearSystem.Text = objOptions.Language.Gear_System.ToString & ":"
        lblGearSystem.PropertyName = "Gear_System"
        lblGearSystem.Top = columnY
        lblGearSystem.Left = x - w
        columnY = columnY + columnSpacingY

        Dim cbxGearSystem As New ComboBoxKC
        colControlsWormGears.Add(cbxGearSystem)
        With cbxGearSystem
            .Left = x - w
            .Top = columnY
            .Width = defaultWidth + w
            .Height = defaultHeight

            .Items.Clear()
            ' Items come from WormGearSet.GearSystem; adding a member to that enum adds a choice
            ' here with no other change.
            For Each i In System.Enum.GetValues(GetType(WormGearSet.GearSystem))
                .Items.Add(i)
            Next
            .Components.Add(objWorm01)
            .PropertyName = "Gear_System"
            .FontStyle = FontStyle.Regular

        End With
        columnY = columnY + columnSpacingY
        columnY = columnY + 5

        ' Profile selector listing the members of WormGearSet.DIN3972Profiles, laid out in the
        ' same stacked form as the two rows above.
        Dim lblDIN3972Profile As New LabelKC
        colControlsWormGears.Add(lblDIN3972Profile)
        lblDIN3972Profile.Text = objOptions.Language.DIN_3972_Profile.ToString & ":"
        lblDIN3972Profile.PropertyName = "DIN_3972_Profile"
        lblDIN3972Profile.Top = columnY
        lblDIN3972Profile.Left = x - w
        columnY = columnY + columnSpacingY

        Dim cbxDIN3972Profile As New ComboBoxKC
        colControlsWormGears.Add(cbxDIN3972Profile)
        With cbxDIN3972Profile
            .Left = x - w
            .Top = columnY
            .Width = defaultWidth + w
            .Height = defaultHeight

            .Items.Clear()
            For Each i In System.Enum.GetValues(GetType(WormGearSet.DIN3972Profiles))
                .Items.Add(i)
            Next
            .Components.Add(objWorm01)
            .PropertyName = "DIN_3972_Profile"
            .FontStyle = FontStyle.Regular

        End With
        columnY = columnY + columnSpacingY
        columnY = columnY + 5

        ' Enveloping selector listing the members of WormGearSet.Enveloping; it is the last of the
        ' stacked rows in this column.
        Dim lblGearEnveloping As New LabelKC
        colControlsWormGears.Add(lblGearEnveloping)
        lblGearEnveloping.Text = objOptions.Language.Enveloping_System.ToString & ":"
        lblGearEnveloping.PropertyName = "Enveloping_System"
        lblGearEnveloping.Top = columnY
        lblGearEnveloping.Left = x - w
        columnY = columnY + columnSpacingY

        Dim cbxGearEnveloping As New ComboBoxKC
        colControlsWormGears.Add(cbxGearEnveloping)
        With cbxGearEnveloping
            .Left = x - w
            .Top = columnY
            .Width = defaultWidth + w
            .Height = defaultHeight

            .Items.Clear()
            For Each i In System.Enum.GetValues(GetType(WormGearSet.Enveloping))
                .Items.Add(i)
            Next
            .Components.Add(objWorm01)
            .PropertyName = "Enveloping_System"
            .FontStyle = FontStyle.Regular

        End With
        columnY = columnY + columnSpacingY
        columnY = columnY + 5

        ' From the units row on, the layout switches to side by side: label at x - w and control
        ' at x on the same row, so columnY is advanced only once per pair.
        Dim lblCoordinateMeasurementUnits As New LabelKC
        colControlsWormGears.Add(lblCoordinateMeasurementUnits)
        lblCoordinateMeasurementUnits.Text = objOptions.Language.Units.ToString & ":"
        lblCoordinateMeasurementUnits.PropertyName = "Units"
        ' The label is pushed down 3 pixels relative to the control on the same row so its text
        ' sits roughly centred against the taller input box; every side-by-side label uses this
        ' offset.
        lblCoordinateMeasurementUnits.Top = columnY + 3
        lblCoordinateMeasurementUnits.Left = x - w

        ' Units selector filled from the ciUnits enum, at the standard width and at x rather than
        ' the widened stacked position.
        Dim cbxCoorMeaUnits As New ComboBoxKC
        colControlsWormGears.Add(cbxCoorMeaUnits)
        With cbxCoorMeaUnits
            ' Left is x, not x - w, since the caption already occupies the space to the left on
            ' this same row.
            .Left = x
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight

            .Items.Clear()
            ' The units list uses the shared ciUnits enum instead of one nested in WormGearSet.
            For Each i In System.Enum.GetValues(GetType(ciUnits))
                .Items.Add(i)
            Next
            .Components.Add(objWorm01)
            .PropertyName = "Units"
            .FontStyle = FontStyle.Regular

        End With
        ' The gap after the units row starts the group of pitch, module and lead inputs.
        columnY = columnY + columnSpacingY
        columnY = columnY + 5

        ' Start of the size inputs: diametral pitch, normal diametral pitch, module, normal
        ' module, the two leads and the worm lead angle, each a caption and an editable text box
        ' on one row.
        Dim lblDiametralPitch As New LabelKC
        colControlsWormGears.Add(lblDiametralPitch)
        lblDiametralPitch.Text = objOptions.Language.Diametral_Pitch.ToString & ":"
        lblDiametralPitch.PropertyName = "Diametral_Pitch"
        lblDiametralPitch.Left = x - w
        lblDiametralPitch.Top = columnY + 3

        ' Text box starts empty; its displayed value comes from objWorm01 through the component
        ' link rather than from this method.
        Dim txtDiametralPitch As New TextBoxKC
        colControlsWormGears.Add(txtDiametralPitch)
        With txtDiametralPitch
            .Text = ""
            .Top = columnY
            .Left = x
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Diametral_Pitch"
            ' The editable text boxes in this group all get TabIndex 1, the read-only coefficient
            ' boxes below get none, and the second column uses 3 and 4.
            .TabIndex = 1
        End With
        columnY = columnY + columnSpacingY

        Dim lblDiametralPitchNormal As New LabelKC
        colControlsWormGears.Add(lblDiametralPitchNormal)
        lblDiametralPitchNormal.Text = objOptions.Language.Diametral_Pitch_Normal.ToString & ":"
        lblDiametralPitchNormal.PropertyName = "Diametral_Pitch_Normal"
        lblDiametralPitchNormal.Left = x - w
        lblDiametralPitchNormal.Top = columnY + 3

        Dim txtDiametralPitchNormal As New TextBoxKC
        colControlsWormGears.Add(txtDiametralPitchNormal)
        With txtDiametralPitchNormal
            .Text = ""
            .Top = columnY
            .Left = x
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Diametral_Pitch_Normal"
            .TabIndex = 1
        End With
        columnY = columnY + columnSpacingY

        ' The module row follows the same pattern, with Left at 170 for the box and 20 for the
        ' caption.
        Dim lblModule As New LabelKC
        colControlsWormGears.Add(lblModule)
        lblModule.Text = objOptions.Language.Module_.ToString & ":"
        lblModule.PropertyName = "Module_"
        lblModule.Left = x - w
        lblModule.Top = columnY + 3

        Dim txtModule As New TextBoxKC
        colControlsWormGears.Add(txtModule)
        With txtModule
            .Text = ""
            .Top = columnY
            .Left = x
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Modular"
            .TabIndex = 1
        End With
        columnY = columnY + columnSpacingY

        Dim lblNormalModule As New LabelKC
        colControlsWormGears.Add(lblNormalModule)
        lblNormalModule.Text = objOptions.Language.Module_Normal.ToString & ":"
        lblNormalModule.PropertyName = "Module_Normal"
        lblNormalModule.Left = x - w
        lblNormalModule.Top = columnY + 3

        Dim txtNormalModule As New TextBoxKC
        colControlsWormGears.Add(txtNormalModule)
        With txtNormalModule
            .Text = ""
            .Top = columnY
            .Left = x
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Module_Normal"
            .TabIndex = 1
        End With
        columnY = columnY + columnSpacingY

        ' Lead inputs for wheel and worm, followed by the worm lead angle; the gap after the angle
        ' row closes this group.
        Dim lblGearLead As New LabelKC
        colControlsWormGears.Add(lblGearLead)
        lblGearLead.Text = objOptions.Language.Lead_Wheel.ToString & ":"
        lblGearLead.PropertyName = "Lead_Wheel"
        lblGearLead.Left = x - w
        lblGearLead.Top = columnY + 3

        Dim txtGearLead As New TextBoxKC
        colControlsWormGears.Add(txtGearLead)
        With txtGearLead
            .Text = ""
            .Top = columnY
            .Left = x
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Lead_Gear"
            .TabIndex = 1
        End With
        columnY = columnY + columnSpacingY

        Dim lblWormLead As New LabelKC
        colControlsWormGears.Add(lblWormLead)
        lblWormLead.Text = objOptions.Language.Lead_Worm.ToString & ":"
        lblWormLead.PropertyName = "Lead_Worm"
        lblWormLead.Left = x - w
        lblWormLead.Top = columnY + 3

        Dim txtWormLead As New TextBoxKC
        colControlsWormGears.Add(txtWormLead)
        With txtWormLead
            .Text = ""
            .Top = columnY
            .Left = x
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Lead_Worm"
            .TabIndex = 1
        End With
        columnY = columnY + columnSpacingY

        Dim lblLeadAngleWorm As New LabelKC
        colControlsWormGears.Add(lblLeadAngleWorm)
        lblLeadAngleWorm.Text = objOptions.Language.Lead_Angle_Worm.ToString & ":"
        lblLeadAngleWorm.PropertyName = "Lead_Angle_Worm"
        lblLeadAngleWorm.Left = x - w
        lblLeadAngleWorm.Top = columnY + 3

        Dim txtLeadAngleWorm As New TextBoxKC
        colControlsWormGears.Add(txtLeadAngleWorm)
        With txtLeadAngleWorm
            .Text = ""
            .Top = columnY
            .Left = x
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Lead_Worm_Angle"
            .TabIndex = 1
        End With
        ' Extra 5 pixel gap before the three coefficient rows.
        columnY = columnY + columnSpacingY
        columnY = columnY + 5

        ' Coefficient rows for addendum, clearance and fillet; their text boxes are read-only.
        Dim lblWGSCoefAdd As New LabelKC
        colControlsWormGears.Add(lblWGSCoefAdd)
        lblWGSCoefAdd.Text = objOptions.Language.Coefficient_Addendum.ToString & ":"
        lblWGSCoefAdd.PropertyName = "Coefficient_Addendum"
        lblWGSCoefAdd.Top = columnY + 3
        lblWGSCoefAdd.Left = x - w

        ' This text box is not created with New here; the existing instance is reset and
        ' repositioned, so it keeps its identity across rebuilds and code holding it still sees
        ' the control that is on screen.
        colControlsWormGears.Add(txtWGSCoefAdd)
        With txtWGSCoefAdd
            ' IsReadOnly makes the box display only; the user cannot type a coefficient here.
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = x
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Coefficient_Addendum"
        End With
        columnY = columnY + columnSpacingY

        ' Clearance coefficient row, reusing an existing read-only text box in the same way as the
        ' addendum row.
        Dim lblWGSCoefClear As New LabelKC
        colControlsWormGears.Add(lblWGSCoefClear)
        lblWGSCoefClear.Text = objOptions.Language.Coefficient_Clearance.ToString & ":"
        lblWGSCoefClear.PropertyName = "Coefficient_Clearance"
        lblWGSCoefClear.Top = columnY + 3
        lblWGSCoefClear.Left = x - w

        colControlsWormGears.Add(txtWGSCoefClear)
        With txtWGSCoefClear
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = x
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Coefficient_Clearance"
        End With
        columnY = columnY + columnSpacingY

        ' Fillet coefficient row, the last row of the first column.
        Dim lblWGSCoefFillet As New LabelKC
        colControlsWormGears.Add(lblWGSCoefFillet)
        lblWGSCoefFillet.Text = objOptions.Language.Coefficient_Fillet.ToString & ":"
        lblWGSCoefFillet.PropertyName = "Coefficient_Fillet"
        lblWGSCoefFillet.Top = columnY + 3
        lblWGSCoefFillet.Left = x - w

        colControlsWormGears.Add(txtWGSCoefFillet)
        With txtWGSCoefFillet
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = x
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Coefficient_Fillet"
        End With
        columnY = columnY + columnSpacingY
        columnY = columnY + 5

        '================================= Next Column =========================================================================
        x = x + 215
        ' The second column starts 215 pixels to the right, so its inputs sit at 170 + 215 = 385,
        ' and columnY returns to the top.
        columnY = 45
        ' The narrower allowance puts the second column's captions at 385 - 120 = 265.
        w = 120
        ' Skipping one row makes the first entry of this column line up with the first combo box
        ' of the left column, not with its caption.
        columnY = columnY + columnSpacingY

        ' Thread count row: caption to the left, numeric up-down to the right.
        Dim lblNumberOfThreads As New LabelKC
        colControlsWormGears.Add(lblNumberOfThreads)
        With lblNumberOfThreads
            .Text = objOptions.Language.Worm_Threads.ToString() & ":"
            .PropertyName = "Worm_Threads"
            .Left = x - w
            .Top = columnY + 3
        End With

        ' A numeric up-down is used for whole-number counts, threads here and teeth below, instead
        ' of a free text box.
        Dim nudWormThreads As New NumericUpDownBoxKC
        colControlsWormGears.Add(nudWormThreads)
        With nudWormThreads
            .IsReadOnly = False
            ' Initial value 20 is shown until objWorm01 supplies its own; the teeth counter below
            ' starts at the same value.
            .intValue = 20
            .Left = x
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight

            .Components.Add(objWorm01)
            .PropertyName = "intThreads"
            ' Both counters share TabIndex 3, so tab order between them is decided by the form
            ' rather than by this number.
            .TabIndex = 3
        End With
        columnY = columnY + columnSpacingY
        columnY = columnY + 5

        Dim lblNumberOfTeeth As New LabelKC
        colControlsWormGears.Add(lblNumberOfTeeth)
        With lblNumberOfTeeth
            .Text = objOptions.Language.Number_of_Teeth.ToString() & ":"
            .PropertyName = "Number_of_Teeth"
            .Left = x - w
            .Top = columnY + 3
        End With

        Dim nudNumberOfTeeth As New NumericUpDownBoxKC
        colControlsWormGears.Add(nudNumberOfTeeth)
        With nudNumberOfTeeth
            .IsReadOnly = False
            .intValue = 20
            .Left = x
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight

            .Components.Add(objWorm01)
            .PropertyName = "intNumberOfTeeth"
            .TabIndex = 3
        End With
        columnY = columnY + columnSpacingY
        columnY = columnY + 5

        ' Hand of the wheel: a combo box listing WormGearSet.Direction members.
        Dim lblWHExternal As New LabelKC
        colControlsWormGears.Add(lblWHExternal)
        With lblWHExternal
            .Text = objOptions.Language.Direction_of_Wheel.ToString() & ":"
            .PropertyName = "Direction_of_Wheel"
            .Left = x - w
            .Top = columnY + 3
        End With

        ' Standard width at x, the same as the other side-by-side controls in this column.
        Dim cbxWHExt As New ComboBoxKC
        colControlsWormGears.Add(cbxWHExt)
        With cbxWHExt
            .Left = x
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight

            .Items.Clear()
            ' Direction choices come straight from the enum, so the selected item is a Direction
            ' value.
            For Each i In System.Enum.GetValues(GetType(WormGearSet.Direction))
                .Items.Add(i)
            Next
            .Components.Add(objWorm01)
            .PropertyName = "Direction_Gear"
            .FontStyle = FontStyle.Regular

        End With
        columnY = columnY + columnSpacingY
        columnY = columnY + 5

        ' Diameter rows: wheel pitch diameter is read-only, while worm pitch diameter and both
        ' outside diameters accept input.
        Dim lblDiaPitch As New LabelKC
        colControlsWormGears.Add(lblDiaPitch)
        lblDiaPitch.Text = objOptions.Language.Pitch_Diameter_Wheel.ToString & ":"
        lblDiaPitch.PropertyName = "Pitch_Diameter_Wheel"
        lblDiaPitch.Top = columnY + 3
        lblDiaPitch.Left = x - w

        ' Text box for the wheel pitch diameter, display only.
        Dim txtDiaPitch As New TextBoxKC
        colControlsWormGears.Add(txtDiaPitch)
        With txtDiaPitch
            ' Read-only because the wheel pitch diameter is shown rather than typed.
            .IsReadOnly = True
            .Text = ""
            .Left = x
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Diameter_Pitch_Gear"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY

        Dim lblWGSPitchDiameterWorm As New LabelKC
        colControlsWormGears.Add(lblWGSPitchDiameterWorm)
        lblWGSPitchDiameterWorm.Text = objOptions.Language.Pitch_Diameter_Worm.ToString & ":"
        lblWGSPitchDiameterWorm.PropertyName = "Pitch_Diameter_Worm"
        lblWGSPitchDiameterWorm.Top = columnY + 3
        lblWGSPitchDiameterWorm.Left = x - w

        Dim txtDiaPitchWorm As New TextBoxKC
        colControlsWormGears.Add(txtDiaPitchWorm)
        With txtDiaPitchWorm
            ' Unlike the wheel pitch diameter above, the worm pitch diameter box accepts input.
            .IsReadOnly = False
            .Text = ""
            .Left = x
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Diameter_Pitch_Worm"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY

        Dim lblDiaOutsideGear As New LabelKC
        colControlsWormGears.Add(lblDiaOutsideGear)
        lblDiaOutsideGear.Text = objOptions.Language.Outside_Diameter_Wheel.ToString & ":"
        lblDiaOutsideGear.PropertyName = "Outside_Diameter_Wheel"
        lblDiaOutsideGear.Top = columnY + 3
        lblDiaOutsideGear.Left = x - w

        Dim txtDiaOutsideGear As New TextBoxKC
        colControlsWormGears.Add(txtDiaOutsideGear)
        With txtDiaOutsideGear
            .IsReadOnly = False
            .Text = ""
            .Left = x
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Gear_Outside_Diameter"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY

        Dim lblWGSOutsideDiameterWorm As New LabelKC
        colControlsWormGears.Add(lblWGSOutsideDiameterWorm)
        lblWGSOutsideDiameterWorm.Text = objOptions.Language.Outside_Diameter_Worm.ToString & ":"
        lblWGSOutsideDiameterWorm.PropertyName = "Outside_Diameter_Worm"
        lblWGSOutsideDiameterWorm.Top = columnY + 3
        lblWGSOutsideDiameterWorm.Left = x - w

        Dim txtOutsideDiameterWorm As New TextBoxKC
        colControlsWormGears.Add(txtOutsideDiameterWorm)
        With txtOutsideDiameterWorm
            .IsReadOnly = False
            .Text = ""
            .Left = x
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Worm_Outside_Diameter"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY
        columnY = columnY + 5

        ' After a 5 pixel gap, center distance, wheel face width, crowning drop and worm length
        ' are editable inputs.
        Dim lblWGSCenterDistance As New LabelKC
        colControlsWormGears.Add(lblWGSCenterDistance)
        lblWGSCenterDistance.Text = objOptions.Language.Center_Distance.ToString & ":"
        lblWGSCenterDistance.PropertyName = "Center_Distance"
        lblWGSCenterDistance.Top = columnY + 3
        lblWGSCenterDistance.Left = x - w

        Dim txtWGSCenterDistance As New TextBoxKC
        colControlsWormGears.Add(txtWGSCenterDistance)
        With txtWGSCenterDistance
            .IsReadOnly = False
            .Text = ""
            .Left = x
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Center_Distance"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY

        Dim lblGearFaceWidth As New LabelKC
        colControlsWormGears.Add(lblGearFaceWidth)
        lblGearFaceWidth.Text = objOptions.Language.Face_Width_Wheel.ToString & ":"
        lblGearFaceWidth.PropertyName = "Face_Width_Wheel"
        lblGearFaceWidth.Top = columnY + 3
        lblGearFaceWidth.Left = x - w

        Dim txtGearFaceWidth As New TextBoxKC
        colControlsWormGears.Add(txtGearFaceWidth)
        With txtGearFaceWidth
            .IsReadOnly = False
            .Text = ""
            .Left = x
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Face_Width"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY

        Dim lblCrowningDrop As New LabelKC
        colControlsWormGears.Add(lblCrowningDrop)
        lblCrowningDrop.Text = objOptions.Language.Crowning_Drop.ToString & ":"
        lblCrowningDrop.PropertyName = "Crowning_Drop"
        lblCrowningDrop.Top = columnY + 3
        lblCrowningDrop.Left = x - w

        Dim txtCrowningDrop As New TextBoxKC
        colControlsWormGears.Add(txtCrowningDrop)
        With txtCrowningDrop
            .IsReadOnly = False
            .Text = ""
            .Left = x
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Crowning_Drop"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY

        Dim lblWormLength As New LabelKC
        colControlsWormGears.Add(lblWormLength)
        lblWormLength.Text = objOptions.Language.Worm_Length.ToString & ":"
        lblWormLength.PropertyName = "Worm_Length"
        lblWormLength.Top = columnY + 3
        lblWormLength.Left = x - w

        Dim txtWormLength As New TextBoxKC
        colControlsWormGears.Add(txtWormLength)
        With txtWormLength
            .IsReadOnly = False
            .Text = ""
            .Left = x
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Length_Worm"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY

        ' Contact ratio and the two pressure angles close the second column as display-only
        ' results.
        Dim lblContactRatio As New LabelKC
        colControlsWormGears.Add(lblContactRatio)
        lblContactRatio.Text = objOptions.Language.Contact_Ratio.ToString & ":"
        lblContactRatio.PropertyName = "Contact_Ratio"
        lblContactRatio.Top = columnY + 3
        lblContactRatio.Left = x - w

        Dim txtContactRatio As New TextBoxKC
        colControlsWormGears.Add(txtContactRatio)
        With txtContactRatio
            ' Contact ratio is read-only.
            .IsReadOnly = True
            .Text = ""
            .Left = x
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Contact_Ratio"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY

        Dim lblWGSPressureAngle As New LabelKC
        colControlsWormGears.Add(lblWGSPressureAngle)
        lblWGSPressureAngle.Text = objOptions.Language.Pressure_Angle.ToString & ":"
        lblWGSPressureAngle.PropertyName = "Pressure_Angle"
        lblWGSPressureAngle.Top = columnY + 3
        lblWGSPressureAngle.Left = x - w

        ' The pressure angle text box is reused rather than created, like the coefficient boxes in
        ' the first column.
        colControlsWormGears.Add(txtWGSPressureAngle)
        With txtWGSPressureAngle
            .IsReadOnly = True
            .Text = ""
            .Left = x
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Pressure_Angle"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY

        Dim lblWGSNormalPressureAngle As New LabelKC
        colControlsWormGears.Add(lblWGSNormalPressureAngle)
        lblWGSNormalPressureAngle.Text = objOptions.Language.Pressure_Angle_Normal.ToString & ":"
        lblWGSNormalPressureAngle.PropertyName = "Pressure_Angle_Normal"
        lblWGSNormalPressureAngle.Top = columnY + 3
        lblWGSNormalPressureAngle.Left = x - w

        ' Normal pressure angle box, also reused and read-only; no row advance follows it because
        ' the next section resets columnY.
        colControlsWormGears.Add(txtWGSPressureAngleNormal)
        With txtWGSPressureAngleNormal
            .IsReadOnly = True
            .Text = ""
            .Left = x
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Pressure_Angle_Normal"
            .TabIndex = 4
        End With

        '======================== Modifications ===================================================================
        Dim x1 As Int16 = 600
        ' The modifications section is two columns of inputs: wheel values at x1 = 600 and worm
        ' values at x2, one columnSpacingX further right, with a shared caption at x1 - w.
        Dim x2 As Int16 = x1 + columnSpacingX
        ' columnY returns to 45 so the WHEEL and WORM headings line up with the first row of the
        ' other columns.
        columnY = 45          'Start at top of each column
        w = 120

        ' Heading text above the wheel column, drawn centred and larger than the row captions.
        Dim lblGear As New LabelKC
        colControlsWormGears.Add(lblGear)
        lblGear.Text = objOptions.Language.WHEEL.ToString
        lblGear.PropertyName = "WHEEL"
        ' defaultWidth / 2 is floating point division in Visual Basic, and CType to Int16 rounds
        ' the result; with a width of 75, 600 + 37.5 = 637.5 rounds to 638.
        lblGear.Left = CType(x1 + (defaultWidth / 2), Int16)
        lblGear.Text_Alignment = TextAlignment.Center
        lblGear.Top = columnY
        ' Font size 14 marks these two headings as column titles rather than row captions.
        lblGear.FontSize = 14

        Dim lblWorm As New LabelKC
        colControlsWormGears.Add(lblWorm)
        lblWorm.Text = objOptions.Language.WORM.ToString
        lblWorm.PropertyName = "WORM"
        lblWorm.Left = CType(x2 + (defaultWidth / 2), Int16)
        lblWorm.Text_Alignment = TextAlignment.Center
        lblWorm.Top = columnY
        lblWorm.FontSize = 14

        ' Rows start one spacing plus 5 pixels below the headings so the titles stand apart from
        ' the first row.
        columnY = columnY + (columnSpacingY + 5)

        ' Each modifications row is built wheel box first, then the shared caption, then the worm
        ' box, and columnY advances only after the worm box so all three sit on the same row.
        Dim txtWormGearAMCWheel As New TextBoxKC
        colControlsWormGears.Add(txtWormGearAMCWheel)
        With txtWormGearAMCWheel
            .IsReadOnly = False
            .Text = ""
            .Left = x1
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Addendum_Modification_Coefficient_Wheel"
            ' Wheel boxes in this section use TabIndex 3 and worm boxes use 4.
            .TabIndex = 3
        End With


        ' Caption at x1 - w, which is 600 - 120 = 480, to the left of the wheel box.
        Dim lblAddModCoef As New LabelKC
        colControlsWormGears.Add(lblAddModCoef)
        lblAddModCoef.Text = objOptions.Language.Add_Mod_Coef.ToString & ":"
        lblAddModCoef.PropertyName = "Add_Mod_Coef"
        lblAddModCoef.Top = columnY + 3
        ' The caption belongs to both boxes on the row, so only one label is created per row.
        lblAddModCoef.Left = x1 - w

        ' Worm value for the same row, placed at x2 with the same Top as the wheel box.
        Dim txtWormGearAMCWorm As New TextBoxKC
        colControlsWormGears.Add(txtWormGearAMCWorm)
        With txtWormGearAMCWorm
            .IsReadOnly = False
            .Text = ""
            .Left = x2
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Addendum_Modification_Coefficient_Worm"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY

        ' Second row: addendum modification amounts for wheel and worm, both editable.
        Dim txtWormGearAMWheel As New TextBoxKC
        colControlsWormGears.Add(txtWormGearAMWheel)
        With txtWormGearAMWheel
            .IsReadOnly = False
            .Text = ""
            .Left = x1
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Addendum_Modification_Wheel"
            .TabIndex = 3
        End With


        Dim lblAddModTot As New LabelKC
        colControlsWormGears.Add(lblAddModTot)
        lblAddModTot.Text = objOptions.Language.Addendum_Mod.ToString & ":"
        lblAddModTot.PropertyName = "Addendum_Mod"
        lblAddModTot.Top = columnY + 3
        lblAddModTot.Left = x1 - w

        Dim txtWormGearAMWorm As New TextBoxKC
        colControlsWormGears.Add(txtWormGearAMWorm)
        With txtWormGearAMWorm
            .IsReadOnly = False
            .Text = ""
            .Left = x2
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Addendum_Modification_Worm"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY
        columnY = columnY + 5

        ' After a 5 pixel gap, backlash values for wheel and worm, both editable.
        Dim txtWGSBacklashWheel As New TextBoxKC
        colControlsWormGears.Add(txtWGSBacklashWheel)
        With txtWGSBacklashWheel
            .IsReadOnly = False
            .Text = ""
            .Left = x1
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Backlash_Gear"
            .TabIndex = 3
        End With

        Dim lblWGSBacklash As New LabelKC
        colControlsWormGears.Add(lblWGSBacklash)
        lblWGSBacklash.Text = objOptions.Language.Backlash.ToString & ":"
        lblWGSBacklash.PropertyName = "Backlash"
        lblWGSBacklash.Top = columnY + 3
        lblWGSBacklash.Left = x1 - w

        Dim txtWGSBacklashWorm As New TextBoxKC
        colControlsWormGears.Add(txtWGSBacklashWorm)
        With txtWGSBacklashWorm
            .IsReadOnly = False
            .Text = ""
            .Left = x2
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Backlash_Worm"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY

        ' The addendum, dedendum and tooth thickness rows below hold display-only values for both
        ' wheel and worm.
        Dim txtGearAddendumToothThickness As New TextBoxKC
        colControlsWormGears.Add(txtGearAddendumToothThickness)
        With txtGearAddendumToothThickness
            ' Read-only, like every box in these last three rows.
            .IsReadOnly = True
            .Text = ""
            .Left = x1
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Addendum_Gear"
            .TabIndex = 3
        End With

        Dim lblGearAddendum As New LabelKC
        colControlsWormGears.Add(lblGearAddendum)
        lblGearAddendum.Text = objOptions.Language.Addendum.ToString & ":"
        lblGearAddendum.PropertyName = "Addendum"
        lblGearAddendum.Top = columnY + 3
        lblGearAddendum.Left = x1 - w

        Dim txtWormAddendumToothThickness As New TextBoxKC
        colControlsWormGears.Add(txtWormAddendumToothThickness)
        With txtWormAddendumToothThickness
            .IsReadOnly = True
            .Text = ""
            .Left = x2
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Addendum_Worm"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY

        Dim txtGearDedendumToothThickness As New TextBoxKC
        colControlsWormGears.Add(txtGearDedendumToothThickness)
        With txtGearDedendumToothThickness
            .IsReadOnly = True
            .Text = ""
            .Left = x1
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Dedendum_Gear"
            .TabIndex = 3
        End With

        Dim lblGearDedendum As New LabelKC
        colControlsWormGears.Add(lblGearDedendum)
        lblGearDedendum.Text = objOptions.Language.Dedendum.ToString & ":"
        lblGearDedendum.PropertyName = "Dedendum"
        lblGearDedendum.Top = columnY + 3
        lblGearDedendum.Left = x1 - w

        Dim txtWormDedendumToothThickness As New TextBoxKC
        colControlsWormGears.Add(txtWormDedendumToothThickness)
        With txtWormDedendumToothThickness
            .IsReadOnly = True
            .Text = ""
            .Left = x2
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Dedendum_Worm"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY

        ' Tooth thickness row, the last row of the modifications section, followed by the usual
        ' group gap.
        Dim txtWGSToothThicknessWheel As New TextBoxKC
        colControlsWormGears.Add(txtWGSToothThicknessWheel)
        With txtWGSToothThicknessWheel
            .IsReadOnly = True
            .Text = ""
            .Left = x1
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Tooth_Thickness_Gear"
            .TabIndex = 3
        End With

        Dim lblWGSToothThickness As New LabelKC
        colControlsWormGears.Add(lblWGSToothThickness)
        lblWGSToothThickness.Text = objOptions.Language.Tooth_Thickness.ToString & ":"
        lblWGSToothThickness.PropertyName = "Tooth_Thickness"
        lblWGSToothThickness.Top = columnY + 3
        lblWGSToothThickness.Left = x1 - w

        Dim txtWGSToothThicknessWorm As New TextBoxKC
        colControlsWormGears.Add(txtWGSToothThicknessWorm)
        With txtWGSToothThicknessWorm
            .IsReadOnly = True
            .Text = ""
            .Left = x2
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Tooth_Thickness_Worm"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY
        columnY = columnY + 5

        '========================================== Right side buttons ===============================================================
        Dim x51 As Int16 = 18
        ' Side buttons are tall and narrow: 14 pixels wide, 70 pixels high, with vertical text.
        Dim w1 As Int16 = 70
        Dim w2 As Int16 = 14
        ' y51 is a separate vertical cursor for the buttons, starting at 24 and independent of
        ' columnY.
        Dim y51 As Int16 = 24     'Start below ribbon bar

        ' The CAD button is an existing instance, repositioned and relabelled on each rebuild.
        colControlsWormGears.Add(btnCADWormGearSet)
        With btnCADWormGearSet
            ' Left is measured from the form's current width, so the buttons sit 18 pixels in from
            ' the right edge of the form as it is at build time.
            .Left = Form1.Width - x51
            .Top = y51
            .Width = w2
            .Height = w1
            .Text = objOptions.Language.CAD.ToString
            .PropertyName = "CAD"
            .Components.Add(objFormControls)
            ' UniqueName distinguishes this button from others that share the same caption, such
            ' as the hub and inspect buttons built for other gear types.
            .UniqueName = "WormGearSetCAD"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            ' DirectionVertical turns the caption sideways so it fits the 14 pixel width.
            .Alignment = StringFormatFlags.DirectionVertical
        End With
        ' Each button is stacked right below the previous one, so the tops are 24, 94 and 164.
        y51 = y51 + w1

        ' Hub button, linked to objFormControls like the CAD button rather than to objWorm01.
        colControlsWormGears.Add(btnHubWormGearSet)
        With btnHubWormGearSet
            .Left = Form1.Width - x51
            .Top = y51
            .Width = w2
            .Height = w1
            .Text = objOptions.Language.Hub.ToString
            .PropertyName = "Hub"
            .Components.Add(objFormControls)
            .UniqueName = "WormGearSetHub"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            .Alignment = StringFormatFlags.DirectionVertical
        End With
        y51 = y51 + w1

        ' Inspect button, the third in the stack.
        colControlsWormGears.Add(btnInspectWormGearSet)
        With btnInspectWormGearSet
            .Left = Form1.Width - x51
            .Top = y51
            .Width = w2
            .Height = w1
            .Text = objOptions.Language.Inspect.ToString
            .PropertyName = "Inspect"
            .Components.Add(objFormControls)
            .UniqueName = "WormGearSetInspect"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            .Alignment = StringFormatFlags.DirectionVertical
        End With
        y51 = y51 + w1

    End Sub
End Module
