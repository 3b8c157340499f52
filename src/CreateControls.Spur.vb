Partial Module CreateControls

    ''' <summary>
    ''' Builds the spur gear panel. The secondary spur panels are built first through their own
    ''' routines. This panel's labels, fields, side buttons and navigation buttons then go into
    ''' colControlsSpur at absolute pixel positions, and each control's final Left is recorded as
    ''' LeftOrigin at the end.
    ''' </summary>
    Public Sub CreateControlsSpur()

        ' The secondary panels are built before colControlsSpur is cleared and refilled below.
        ' Several of their names match the UniqueName of a side button here, such as
        ' CreateControlsSpurCenterDist and "SpurCenterDistanceActual".
        CreateControlsSpurCAD()
        ' Nothing later in this method reads a result from these builder calls. What ties them to
        ' the spur panel is their place in the sequence: each one returns before colControlsSpur
        ' is emptied and refilled, so the spur panel's own controls are always added to the
        ' collection after these builders have run.
        CreateControlsSpurAnnotate()
        CreateControlsSpurPlanet()
        CreateControlsSpurHub()
        CreateControlsSpurBalance()
        CreateControlsSpurInspect()
        CreateControlsSpurSizingLoading()
        CreateControlsSpurSizingBending()
        CreateControlsSpurSizingPitting()
        CreateControlsSpurOptions()

        ' These three builders are named after tolerance standards. In this panel, the side button
        ' whose hover text reads "Tolerances and Class." is the one beside the Spur.Standards
        ' combo. When changing the standards list or these builders, it is worth checking both
        ' together.
        CreateControlsSpurAGMA()
        CreateControlsSpurDIN867()
        CreateControlsSpurISO1328()

        CreateControlsSpurPA()

        ' CreateControlsSpurHunting shares its key word with the "Hunting Mesh" hover text on the
        ' gear ratio side button. That button's UniqueName is "SpurGearRatio", which does not
        ' contain "Hunting", so searching for the UniqueName alone will not lead to this builder.
        CreateControlsSpurHunting()

        ' The centre distance side button built further down is bound to objAPSpurGear2 with
        ' PinionGearBoth.Neither. That is the same binding as the centre distance field, not a
        ' per-gear binding like the pinion/gear side buttons.
        CreateControlsSpurCenterDist()
        CreateControlsSpurOperating()

        CreateControlsSpurTopping()

        CreateControlsSpurTIF()

        ' CreateControlsSpurContactRatio shares its words with the "Contact Ratio" hover text.
        ' That text sits on the button whose UniqueName is "SpurAddendumModification", not on a
        ' button named after contact ratio.
        CreateControlsSpurContactRatio()

        CreateControlsSpurProfileMod()

        ' The last five builders line up by name with side buttons in the pinion/gear half. "Tooth
        ' Tip Radius" is on SpurFilletRadius. SpurBacklash, SpurToothThickness and SpurSpaceWidth
        ' keep their own names. "Crowning" is on SpurFaceWidth. So a hover text can name a
        ' different topic from its button's UniqueName.
        CreateControlsSpurTipRadius()
        CreateControlsSpurBacklash()
        CreateControlsSpurToothThickness()
        CreateControlsSpurSpaceWidth()
        CreateControlsSpurCrowning()

        ' Emptying the collection keeps a second call from listing every control twice. Controls
        ' used here without a Dim (cboSpurGearMode, txtSpurPressureAngle, btnCADspur and the rest)
        ' are module-level, so they are reused on each call rather than recreated. Only their
        ' Items lists are cleared below; their other settings carry over.
        If colControlsSpur IsNot Nothing Then colControlsSpur.Clear()

        ' Used as the width of every side button, so changing it moves the buttons placed at
        ' FirstControlX - .Width and FirstGearColumnX - .Width.
        Dim ControlBorderSpacingX As Int16 = 10
        ' FirstControlX is the left edge of the input column in the first half. Text boxes there
        ' span 200 to 200 + defaultWidth, labels start at 200 - Name_As_Left, and side buttons
        ' fill 190 to 200. Changing this one value slides the whole first half sideways as a
        ' block.
        Dim FirstControlX As Int16 = 200
        ' columnY is module-level state used as the row cursor. Each row adds columnSpacingY, and
        ' an extra 5 px separates groups of rows. It is reset to 45 again for the pinion/gear half
        ' so both halves start on the same row.
        columnY = 45

        ' Labels in this half sit Name_As_Left px left of the input column: 200 - 170 = 30. The
        ' same variable is reset to 120 for the pinion/gear half, so every label after that point
        ' uses the new offset.
        Dim Name_As_Left As Int16 = 170 '<--Spur-->'        

        ' The standard label takes a row of its own. Its Top is the bare columnY with no +3
        ' offset, and columnY is advanced before the combo is placed, so the combo sits a full row
        ' below the label rather than beside it. Unlike the field labels, no ":" is appended to
        ' its caption.
        Dim lblGear_Standard As New LabelKC
        colControlsSpur.Add(lblGear_Standard)
        ' The caption is read from objOptions.Language when this method runs, so it shows the
        ' language selected at that moment. Every label and navigation button in the method
        ' follows the same pattern.
        lblGear_Standard.Text = objOptions.Language.Gear_Standard.ToString
        ' A label's PropertyName repeats the name of its Language member. On this row it equals
        ' the combo's PropertyName, "Gear_Standard". Several later rows differ.
        lblGear_Standard.PropertyName = "Gear_Standard"
        lblGear_Standard.Top = columnY
        lblGear_Standard.Left = FirstControlX - Name_As_Left
        columnY += columnSpacingY

        'cboGear_Standard
        Dim cboGear_Standard As New ComboBoxKC
        colControlsSpur.Add(cboGear_Standard)
        With cboGear_Standard
            ' This combo starts at the label column (30) rather than the input column. It
            ' therefore stretches under its own label across most of the first half's width.
            .Left = FirstControlX - Name_As_Left
            .Top = columnY
            ' Spans from the label column to 8 px short of the input column's right edge, leaving
            ' room for the side button placed after it. With a defaultWidth of 80: Left 30, Width
            ' 80 + 170 - 8 = 242, right edge 272, so the 10 px button covers 272 to 282.
            .Width = defaultWidth + Name_As_Left - 8
            .Height = defaultHeight
            ' Clearing before filling keeps the list equal to the Spur.Standards members alone,
            ' whatever the control held beforehand.
            .Items.Clear()
            ' The items added are the enum values themselves, not strings. [Enum].GetValues lists
            ' them by underlying value, and each one displays its member name through ToString. No
            ' item is selected on this combo in this method.
            For Each item In [Enum].GetValues(GetType(Spur.Standards))
                .Items.Add(item)
            Next
            ' Bound to all four spur gear objects with PinionGearBoth.Both; the pitch, angle,
            ' coefficient and units fields in this half follow the same pattern.
            .Components.Add(objSpurGear1)
            .Components.Add(objSpurGear2)
            .Components.Add(objSpurGear3)
            .Components.Add(objSpurGear4)
            ' With Both, this combo takes the same PinionGearBoth value as the other first-half
            ' fields bound to all four gear objects. Fields in the pinion/gear half use Pinion or
            ' Gear and bind one object each.
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "Gear_Standard"
            .FontStyle = FontStyle.Regular
        End With

        Dim btnSpurGearStandard As New SideButtonKC
        colControlsSpur.Add(btnSpurGearStandard)
        With btnSpurGearStandard
            ' Here the button's Left comes from the combo's Left and Width, not from its own
            ' width. So unlike the later side buttons, this one does not rely on Width being set
            ' before Left.
            .Width = ControlBorderSpacingX
            ' Placed against the combo's right edge, unlike the later side buttons, which sit left
            ' of the input column.
            .Left = cboGear_Standard.Left + cboGear_Standard.Width
            ' Sharing the combo's Top and defaultHeight lines the button up with the combo on the
            ' same row.
            .Top = columnY
            .Height = defaultHeight
            ' The side button is bound only to objSpurGear2 with PinionGearBoth.Gear, while the
            ' combo beside it covers all four gear objects.
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            ' UniqueName is how the button is known outside this method. The local variable goes
            ' out of scope on return, and this method keeps no reference to the button beyond its
            ' colControlsSpur entry.
            .UniqueName = "SpurGearStandard"
            ' Every SideButtonKC in this panel sets ArrowInCenter to True.
            .ArrowInCenter = True
            ' MouseOverText values are literal strings, not objOptions.Language members. They stay
            ' as written whichever language is chosen.
            .MouseOverText = "Tolerances and Class."
        End With

        ' The extra 5 px after a row marks the start of a new group; the same step recurs before
        ' each group below.
        columnY += columnSpacingY + 5

        'lblSpur_Gear_Mode
        Dim lblGear_Mode As New LabelKC
        ' Unlike the field labels further down, this label uses the bare columnY, with no +3, and
        ' gets no ":" after its caption. It shares the row with the gear mode combo, sitting at 30
        ' while the combo starts at 200 - defaultWidth / 2.
        colControlsSpur.Add(lblGear_Mode)
        lblGear_Mode.Text = objOptions.Language.Spur_Gear_Mode.ToString
        lblGear_Mode.PropertyName = "Spur_Gear_Mode"
        lblGear_Mode.Top = columnY
        lblGear_Mode.Left = FirstControlX - Name_As_Left

        'cboSpurGearMode
        colControlsSpur.Add(cboSpurGearMode)
        With cboSpurGearMode
            ' Left = 200 - defaultWidth / 2 and Width = 1.5 × defaultWidth put the right edge at
            ' 200 + defaultWidth, in line with the text boxes below. For example, a defaultWidth
            ' of 80 gives Left 160, Width 120 and right edge 280. "/" and "* 1.5" give Double
            ' results, which are rounded when assigned to the integer Left and Width.
            .Left = FirstControlX - defaultWidth / 2
            ' This combo shares the label's Top, so the label and combo form one row. This differs
            ' from the standard combo, which sits on the row below its label.
            .Top = columnY
            .Width = defaultWidth * 1.5
            .Height = defaultHeight
            .Items.Clear()
            For Each item In [Enum].GetValues(GetType(SpurGearMode))
                .Items.Add(item)
            Next
            ' Selects the second SpurGearMode value by position, so SpurGearMode must keep at
            ' least two members or Items(1) throws ArgumentOutOfRangeException. [Enum].GetValues
            ' returns members sorted by underlying value, so the default mode follows value order,
            ' not declaration order, and inserting or renumbering a member changes which mode
            ' starts selected.
            .Text = .Items(1).ToString
            ' Bound to objAssemblyGearTeq rather than the spur gear objects, and given no
            ' ForPinionGearBoth.
            .Components.Add(objAssemblyGearTeq)
            ' The combo's PropertyName equals its label's, "Spur_Gear_Mode". It is the only
            ' first-half field whose sole component is objAssemblyGearTeq.
            .PropertyName = "Spur_Gear_Mode"
            .FontStyle = FontStyle.Regular
        End With

        ' The gear mode row is a group by itself, so the +5 gap follows it straight away.
        columnY += columnSpacingY + 5

        'lblDiametralPitch
        Dim lblDiametral_Pitch As New LabelKC
        colControlsSpur.Add(lblDiametral_Pitch)
        lblDiametral_Pitch.Text = objOptions.Language.Diametral_Pitch.ToString & ":"
        lblDiametral_Pitch.PropertyName = "Diametral_Pitch"
        ' 200 - 170 gives 30, the label column used by every label in the first half.
        lblDiametral_Pitch.Left = FirstControlX - Name_As_Left
        ' Each label is set 3 px below its field's Top so its text lines up with the field beside
        ' it. Keep the offset when adding rows.
        lblDiametral_Pitch.Top = columnY + 3
        ' Only this label is given an explicit Height and Width; the other labels keep LabelKC's
        ' defaults.
        lblDiametral_Pitch.Height = 20
        lblDiametral_Pitch.Width = 100

        'txtDiametral_Pitch
        Dim txtDiametral_Pitch As New TextBoxKC
        colControlsSpur.Add(txtDiametral_Pitch)
        With txtDiametral_Pitch
            ' The field starts empty. This method writes no number into any text box, so values
            ' must reach the fields from elsewhere.
            .Text = ""
            .Top = columnY
            ' Every text box in the first half starts at FirstControlX and is defaultWidth wide,
            ' so their right edges line up at 200 + defaultWidth.
            .Left = FirstControlX
            .Width = defaultWidth
            .Height = defaultHeight
            ' objSpurGear3 and objSpurGear4 are bound only by first-half fields set to
            ' PinionGearBoth.Both. No control in the pinion/gear half refers to either of them.
            .Components.Add(objSpurGear1)
            .Components.Add(objSpurGear2)
            .Components.Add(objSpurGear3)
            .Components.Add(objSpurGear4)
            .ForPinionGearBoth = PinionGearBoth.Both
            ' The label's PropertyName follows its Language member, while the text box's
            ' PropertyName names the bound property. Here they differ ("Diametral_Pitch" against
            ' "Pitch_Diametral"), so copying one onto the other breaks the pairing. The same
            ' mismatch appears for the normal pitch, module, normal module and Fellows stub rows.
            .PropertyName = "Pitch_Diametral"
        End With

        ' A plain columnSpacingY step, with no extra 5, keeps the normal pitch row in the same
        ' group as the diametral pitch.
        columnY += columnSpacingY

        'lblNormal_Diametral_Pitch
        Dim lblDiametral_Pitch_Normal As New LabelKC
        colControlsSpur.Add(lblDiametral_Pitch_Normal)
        lblDiametral_Pitch_Normal.Text = objOptions.Language.Diametral_Pitch_Normal.ToString & ":"
        ' The label takes the Language member name "Diametral_Pitch_Normal", while the field
        ' beside it is bound to "Pitch_Diametral_Normal". The words are in a different order.
        lblDiametral_Pitch_Normal.PropertyName = "Diametral_Pitch_Normal"
        lblDiametral_Pitch_Normal.Top = columnY + 3
        lblDiametral_Pitch_Normal.Left = FirstControlX - Name_As_Left

        'txtDiametral_Pitch_Normal
        Dim txtDiametral_Pitch_Normal As New TextBoxKC
        colControlsSpur.Add(txtDiametral_Pitch_Normal)
        With txtDiametral_Pitch_Normal
            .Text = ""
            .Top = columnY
            .Left = FirstControlX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .Components.Add(objSpurGear2)
            .Components.Add(objSpurGear3)
            .Components.Add(objSpurGear4)
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "Pitch_Diametral_Normal"
            ' This is the only field in the first half given a TabIndex (1). The pinion and gear
            ' fields use 3 and 4.
            .TabIndex = 1
        End With

        columnY += columnSpacingY

        'lblModule_
        Dim lblModule_ As New LabelKC
        colControlsSpur.Add(lblModule_)
        lblModule_.Text = objOptions.Language.Module_.ToString & ":"
        lblModule_.PropertyName = "Module_"
        lblModule_.Top = columnY + 3
        lblModule_.Left = FirstControlX - Name_As_Left

        'txtModule_
        Dim txtModule_ As New TextBoxKC
        colControlsSpur.Add(txtModule_)
        With txtModule_
            ' From this field onward the first-half text boxes set IsReadOnly explicitly. The two
            ' pitch fields above leave it at whatever TextBoxKC starts with.
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = FirstControlX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .Components.Add(objSpurGear2)
            .Components.Add(objSpurGear3)
            .Components.Add(objSpurGear4)
            .ForPinionGearBoth = PinionGearBoth.Both
            ' The bound property is "Modular", not "Module_". That is the label's PropertyName and
            ' the name of its Language member.
            .PropertyName = "Modular"
        End With

        columnY += columnSpacingY

        'lblNormal_Module
        Dim lblModule_Normal As New LabelKC
        colControlsSpur.Add(lblModule_Normal)
        lblModule_Normal.Text = objOptions.Language.Module_Normal.ToString & ":"
        lblModule_Normal.PropertyName = "Module_Normal"
        lblModule_Normal.Top = columnY + 3
        lblModule_Normal.Left = FirstControlX - Name_As_Left

        'txtNormal_Module
        Dim txtModule_Normal As New TextBoxKC
        colControlsSpur.Add(txtModule_Normal)
        With txtModule_Normal
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = FirstControlX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .Components.Add(objSpurGear2)
            .Components.Add(objSpurGear3)
            .Components.Add(objSpurGear4)
            .ForPinionGearBoth = PinionGearBoth.Both
            ' The bound name "Normal_Module" puts the words in the opposite order to the label's
            ' "Module_Normal".
            .PropertyName = "Normal_Module"
        End With

        columnY += columnSpacingY

        'lblFellows_Stub
        Dim lblFellows_Stub As New LabelKC
        colControlsSpur.Add(lblFellows_Stub)
        lblFellows_Stub.Text = objOptions.Language.Fellows_Stub.ToString & ":"
        lblFellows_Stub.PropertyName = "Fellows_Stub"
        lblFellows_Stub.Top = columnY + 3
        lblFellows_Stub.Left = FirstControlX - Name_As_Left

        'txtFellows_Stub
        Dim txtFellows_Stub As New TextBoxKC
        colControlsSpur.Add(txtFellows_Stub)
        With txtFellows_Stub
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = FirstControlX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .Components.Add(objSpurGear2)
            .Components.Add(objSpurGear3)
            .Components.Add(objSpurGear4)
            .ForPinionGearBoth = PinionGearBoth.Both
            ' Only the Fellows stub field binds a name ending in "_Denominator". Its label is just
            ' "Fellows_Stub".
            .PropertyName = "Fellows_Stub_Denominator"
        End With

        columnY += columnSpacingY

        'lblCircular_Pitch
        Dim lblCircular_Pitch As New LabelKC
        colControlsSpur.Add(lblCircular_Pitch)
        lblCircular_Pitch.Text = objOptions.Language.Circular_Pitch.ToString & ":"
        lblCircular_Pitch.PropertyName = "Circular_Pitch"
        lblCircular_Pitch.Top = columnY + 3
        lblCircular_Pitch.Left = FirstControlX - Name_As_Left

        'txtCircular_Pitch
        Dim txtCircular_Pitch As New TextBoxKC
        colControlsSpur.Add(txtCircular_Pitch)
        With txtCircular_Pitch
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = FirstControlX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .Components.Add(objSpurGear2)
            .Components.Add(objSpurGear3)
            .Components.Add(objSpurGear4)
            .ForPinionGearBoth = PinionGearBoth.Both
            ' Circular pitch is one of the rows where the label and the text box use the same
            ' PropertyName.
            .PropertyName = "Circular_Pitch"
        End With

        columnY += columnSpacingY

        ' This separate +5 has the same effect as the combined columnSpacingY + 5 used elsewhere.
        ' Either form opens a new group, here the angle rows.
        columnY += 5

        '*Pressure Angle
        Dim lblPressure_Angle As New LabelKC
        colControlsSpur.Add(lblPressure_Angle)
        lblPressure_Angle.Text = objOptions.Language.Pressure_Angle.ToString & ":"
        lblPressure_Angle.PropertyName = "Pressure_Angle"
        lblPressure_Angle.Top = columnY + 3
        lblPressure_Angle.Left = FirstControlX - Name_As_Left

        ' txtSpurPressureAngle is module-level rather than a local, so other code can reach it.
        ' The same holds for the other controls added here without a Dim.
        colControlsSpur.Add(txtSpurPressureAngle)
        ' The field is editable and bound to all four gear objects, while its side button below is
        ' bound to objSpurGear2 alone.
        With txtSpurPressureAngle
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = FirstControlX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .Components.Add(objSpurGear2)
            .Components.Add(objSpurGear3)
            .Components.Add(objSpurGear4)
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "Pressure_Angle"
        End With

        Dim btnSpurPressureAngle As New SideButtonKC
        colControlsSpur.Add(btnSpurPressureAngle)
        With btnSpurPressureAngle
            ' Width must be assigned before the next line, because Left is computed from .Width.
            ' Swapping the two lines would place the button using whatever width SideButtonKC
            ' starts with, not 10.
            .Width = ControlBorderSpacingX
            ' Side buttons in this half end at the text box's Left: 200 - 10 = 190. Their width is
            ' ControlBorderSpacingX.
            .Left = FirstControlX - .Width
            .Top = columnY
            .Height = defaultHeight
            ' The button binds objSpurGear2 with PinionGearBoth.Gear even though the field on its
            ' row covers all four gear objects with Both.
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            ' UniqueName "SpurPressureAngle" and the hover text "Working PA" describe this button
            ' in different words. Any code that looks the button up goes by the UniqueName string.
            .UniqueName = "SpurPressureAngle"
            .ArrowInCenter = True
            .MouseOverText = "Working PA"
        End With

        columnY += columnSpacingY

        '*Pressure_Angle_Normal
        Dim lblPressure_Angle_Normal As New LabelKC
        colControlsSpur.Add(lblPressure_Angle_Normal)
        lblPressure_Angle_Normal.Text = objOptions.Language.Pressure_Angle_Normal.ToString & ":"
        lblPressure_Angle_Normal.PropertyName = "Pressure_Angle_Normal"
        lblPressure_Angle_Normal.Top = columnY + 3
        lblPressure_Angle_Normal.Left = FirstControlX - Name_As_Left

        colControlsSpur.Add(txtSpurPressureAngleNormal)
        With txtSpurPressureAngleNormal
            ' Read-only, unlike the pressure angle field above it.
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = FirstControlX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .Components.Add(objSpurGear2)
            .Components.Add(objSpurGear3)
            .Components.Add(objSpurGear4)
            .ForPinionGearBoth = PinionGearBoth.Both
            ' Although this field is read-only, it is bound to all four gear objects with Both,
            ' the same as the editable angle field above.
            .PropertyName = "Pressure_Angle_Normal"
        End With

        columnY += columnSpacingY

        'lblHelical_Angle
        Dim lblHelix_Angle As New LabelKC
        colControlsSpur.Add(lblHelix_Angle)
        lblHelix_Angle.Text = objOptions.Language.Helix_Angle.ToString & ":"
        lblHelix_Angle.PropertyName = "Helix_Angle"
        lblHelix_Angle.Top = columnY + 3
        lblHelix_Angle.Left = FirstControlX - Name_As_Left

        'txtHelical_Angle
        Dim txtHelix_Angle As New TextBoxKC
        colControlsSpur.Add(txtHelix_Angle)
        With txtHelix_Angle
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = FirstControlX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .Components.Add(objSpurGear2)
            .Components.Add(objSpurGear3)
            .Components.Add(objSpurGear4)
            .ForPinionGearBoth = PinionGearBoth.Both
            ' The helix angle row has no side button. Its group ends here, and the +5 below opens
            ' the coefficient group.
            .PropertyName = "Helix_Angle"
        End With

        columnY += columnSpacingY

        columnY += 5

        'lblCoefficient_Addendum
        Dim lblCoefficient_Addendum As New LabelKC
        colControlsSpur.Add(lblCoefficient_Addendum)
        ' Unlike the other captions, this one has no .ToString. VB's & operator converts its
        ' operands to String, so the caption is built the same way.
        lblCoefficient_Addendum.Text = objOptions.Language.Coefficient_Addendum & ":"
        lblCoefficient_Addendum.PropertyName = "Coefficient_Addendum"
        lblCoefficient_Addendum.Top = columnY + 3
        lblCoefficient_Addendum.Left = FirstControlX - Name_As_Left

        'txtCoefficient_Addendum
        Dim txtCoefficient_Addendum As New TextBoxKC
        colControlsSpur.Add(txtCoefficient_Addendum)
        With txtCoefficient_Addendum
            .IsReadOnly = False
            ' Only the three coefficient fields (addendum, clearance, fillet) set OnlyOnce.
            .OnlyOnce = True
            .Text = ""
            .Top = columnY
            .Left = FirstControlX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .Components.Add(objSpurGear2)
            .Components.Add(objSpurGear3)
            .Components.Add(objSpurGear4)
            .ForPinionGearBoth = PinionGearBoth.Both
            ' Label and field both use "Coefficient_Addendum". The clearance and fillet rows below
            ' follow the same matching.
            .PropertyName = "Coefficient_Addendum"
        End With

        columnY += columnSpacingY

        'lblCoefficient_Clearance
        Dim lblCoefficient_Clearance As New LabelKC
        colControlsSpur.Add(lblCoefficient_Clearance)
        lblCoefficient_Clearance.Text = objOptions.Language.Coefficient_Clearance.ToString & ":"
        lblCoefficient_Clearance.PropertyName = "Coefficient_Clearance"
        lblCoefficient_Clearance.Top = columnY + 3
        lblCoefficient_Clearance.Left = FirstControlX - Name_As_Left

        'txtCoefficient_Clearance
        Dim txtCoefficient_Clearance As New TextBoxKC
        colControlsSpur.Add(txtCoefficient_Clearance)
        With txtCoefficient_Clearance
            .IsReadOnly = False
            ' OnlyOnce is set together with IsReadOnly = False, so these coefficient fields stay
            ' editable.
            .OnlyOnce = True
            .Text = ""
            .Top = columnY
            .Left = FirstControlX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .Components.Add(objSpurGear2)
            .Components.Add(objSpurGear3)
            .Components.Add(objSpurGear4)
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "Coefficient_Clearance"
        End With

        columnY += columnSpacingY

        'lblCoefficient_Fillet
        Dim lblCoefficient_Fillet As New LabelKC
        colControlsSpur.Add(lblCoefficient_Fillet)
        lblCoefficient_Fillet.Text = objOptions.Language.Coefficient_Fillet.ToString & ":"
        lblCoefficient_Fillet.PropertyName = "Coefficient_Fillet"
        lblCoefficient_Fillet.Top = columnY + 3
        lblCoefficient_Fillet.Left = FirstControlX - Name_As_Left

        'txtCoefficient_Fillet
        Dim txtCoefficient_Fillet As New TextBoxKC
        colControlsSpur.Add(txtCoefficient_Fillet)
        With txtCoefficient_Fillet
            .IsReadOnly = False
            .OnlyOnce = True
            .Text = ""
            .Top = columnY
            .Left = FirstControlX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .Components.Add(objSpurGear2)
            .Components.Add(objSpurGear3)
            .Components.Add(objSpurGear4)
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "Coefficient_Fillet"
        End With

        columnY += columnSpacingY
        ' Two separate additions again, equal to columnSpacingY + 5, to separate the units row as
        ' a group of its own.
        columnY += 5

        'cboUnits
        Dim lblUnits As New LabelKC
        colControlsSpur.Add(lblUnits)
        lblUnits.Text = objOptions.Language.Units.ToString & ":"
        lblUnits.PropertyName = "Units"
        lblUnits.Top = columnY + 3
        lblUnits.Left = FirstControlX - Name_As_Left

        Dim cboUnits As New ComboBoxKC
        colControlsSpur.Add(cboUnits)
        With cboUnits
            ' Unlike the wider gear mode combo, the units combo keeps to the input column at
            ' FirstControlX with defaultWidth, like the text boxes.
            .Left = FirstControlX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Items.Clear()
            ' Items come from ciUnits in value order, and no item is chosen here. Nothing in this
            ' method picks a default unit.
            For Each item In [Enum].GetValues(GetType(ciUnits))
                .Items.Add(item)
            Next
            .Components.Add(objSpurGear1)
            .Components.Add(objSpurGear2)
            .Components.Add(objSpurGear3)
            .Components.Add(objSpurGear4)
            .ForPinionGearBoth = PinionGearBoth.Both
            ' The label and combo both use "Units". The combo binds all four gear objects with
            ' Both, like the text fields above it.
            .PropertyName = "Units"
            .FontStyle = FontStyle.Regular
        End With

        columnY += columnSpacingY
        ' The +5 here opens the pair-level group of gear ratio and centre distance.
        columnY += 5

        'lblGear_Ratio
        Dim lblGear_Ratio As New LabelKC
        colControlsSpur.Add(lblGear_Ratio)
        lblGear_Ratio.Text = objOptions.Language.Gear_Ratio.ToString & ":"
        lblGear_Ratio.PropertyName = "Gear_Ratio"
        lblGear_Ratio.Top = columnY + 3
        lblGear_Ratio.Left = FirstControlX - Name_As_Left

        'txtGear_Ratio
        Dim txtGear_Ratio As New TextBoxKC
        colControlsSpur.Add(txtGear_Ratio)
        With txtGear_Ratio
            ' The gear ratio field is read-only, while the centre distance field below it is
            ' editable, although both bind the same objAPSpurGear2.
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = FirstControlX
            .Width = defaultWidth
            .Height = defaultHeight
            ' Gear ratio and centre distance describe the pair, not one gear. They bind to
            ' objAPSpurGear2 with PinionGearBoth.Neither instead of to the per-gear objects.
            .Components.Add(objAPSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Neither
            .PropertyName = "Gear_Ratio"
        End With

        'btnHuntingMesh
        Dim btnHuntingMesh As New SideButtonKC
        colControlsSpur.Add(btnHuntingMesh)
        With btnHuntingMesh
            .Width = ControlBorderSpacingX
            ' The same 200 - 10 = 190 position as the pressure angle button, so the button is
            ' flush with the left edge of the ratio field.
            .Left = FirstControlX - .Width
            .Top = columnY
            .Height = defaultHeight
            ' This side button sets no ForPinionGearBoth, unlike the other side buttons in the
            ' panel.
            .Components.Add(objAPSpurGear2)
            ' The local variable is btnHuntingMesh, but the UniqueName is "SpurGearRatio". Only
            ' the UniqueName outlives this method, so that is the name other code has to use.
            .UniqueName = "SpurGearRatio"
            .ArrowInCenter = True
            .MouseOverText = "Hunting Mesh"
        End With

        ' No +5 here, so centre distance stays in the same group as gear ratio.
        columnY += columnSpacingY

        'lblCenter_Distance
        Dim lblCenter_Distance As New LabelKC
        colControlsSpur.Add(lblCenter_Distance)
        lblCenter_Distance.Text = objOptions.Language.Center_Distance.ToString & ":"
        lblCenter_Distance.PropertyName = "Center_Distance"
        lblCenter_Distance.Top = columnY + 3
        lblCenter_Distance.Left = FirstControlX - Name_As_Left

        'txtCenter_Distance
        Dim txtCenter_Distance As New TextBoxKC
        colControlsSpur.Add(txtCenter_Distance)
        With txtCenter_Distance
            ' Unlike gear ratio, centre distance is editable. It still binds only objAPSpurGear2
            ' with Neither.
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = FirstControlX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objAPSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Neither
            ' The label uses "Center_Distance", while the field is bound to
            ' "Center_Distance_Actual". This matches the "SpurCenterDistanceActual" button name
            ' below rather than the label.
            .PropertyName = "Center_Distance_Actual"
        End With

        Dim btnSpurCenterDistanceActual As New SideButtonKC
        colControlsSpur.Add(btnSpurCenterDistanceActual)
        With btnSpurCenterDistanceActual
            .Width = ControlBorderSpacingX
            .Left = FirstControlX - .Width
            .Top = columnY
            .Height = defaultHeight
            .Components.Add(objAPSpurGear2)
            ' This button sets PinionGearBoth.Neither explicitly, matching its field. The hunting
            ' mesh button above leaves ForPinionGearBoth unset.
            .ForPinionGearBoth = PinionGearBoth.Neither
            .UniqueName = "SpurCenterDistanceActual"
            .ArrowInCenter = True
            .MouseOverText = "Center Distance"
        End With

        '-------------Gear + Pinion Title-------------
        Dim FirstGearColumnX As Int16 = 420
        ' The gear column is placed columnSpacingX to the right of the pinion column, so changing
        ' either value shifts every gear-side control together.
        Dim SecondGearColumnX As Int16 = FirstGearColumnX + columnSpacingX

        ' Restarts the row cursor so the pinion/gear columns line up with the top of the first
        ' half.
        columnY = 45
        ' Labels for the pinion/gear rows sit at 420 - 120 = 300, to the left of the pinion
        ' column. The label Lefts above were computed with 170 and are not affected.
        Name_As_Left = 120

        ' lblSpurGear1 is module-level. It is added to the freshly cleared collection and
        ' re-captioned on each call instead of being created here.
        colControlsSpur.Add(lblSpurGear1)
        With lblSpurGear1
            .Text = objOptions.Language.PINION.ToString
            ' The two column titles use "PINION" and "GEAR" as PropertyName, the names of their
            ' Language members.
            .PropertyName = "PINION"
            ' The title's Left is the middle of the pinion column (420 + defaultWidth / 2), and
            ' the centred alignment is set alongside it. Changing either one alone moves the title
            ' off the column's centre.
            .Left = FirstGearColumnX + defaultWidth / 2
            .Text_Alignment = TextAlignment.Center
            ' Top is 45, the same row as the standard label that opens the first half, so both
            ' halves begin level.
            .Top = columnY
            ' FontSize 14 is set only on the two column titles. Every other label keeps LabelKC's
            ' own size.
            .FontSize = 14
            ' Column 1 marks pinion-column controls, 2 gear-column controls and 0 the side
            ' buttons. Keep it in step with ForPinionGearBoth and the Left chosen for each
            ' control.
            .Column = 1
        End With

        colControlsSpur.Add(lblSpurGear2)
        With lblSpurGear2
            .Text = objOptions.Language.GEAR.ToString
            .PropertyName = "GEAR"
            ' The gear title is centred over the gear column in the same way: SecondGearColumnX +
            ' defaultWidth / 2. It moves with columnSpacingX.
            .Left = SecondGearColumnX + defaultWidth / 2
            .Text_Alignment = TextAlignment.Center
            .Top = columnY
            .FontSize = 14
            .Column = 2
        End With

        ' The title row is followed by a group gap. For example, if columnSpacingY were 25, the
        ' first pinion/gear row would start at 45 + 25 + 5 = 75.
        columnY += columnSpacingY + 5

        'nudNumberTeethPinion
        Dim nudNumberTeethPinion As New NumericUpDownBoxKC
        colControlsSpur.Add(nudNumberTeethPinion)
        ' The tooth count boxes are NumericUpDownBoxKC controls, set through intValue rather than
        ' Text like the text fields.
        With nudNumberTeethPinion
            .IsReadOnly = False
            ' Both tooth counts start at 20.
            .intValue = 20
            .Left = FirstGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            ' The bound name "Number_of_teeth" has a lower-case t, while the label's PropertyName
            ' is "Number_of_Teeth". The two strings differ in case.
            .PropertyName = "Number_of_teeth"
            ' Pinion-column fields share TabIndex 3 and gear-column fields share 4. The number
            ' groups the columns rather than ordering fields within them.
            .TabIndex = 3
            .Column = 1
        End With

        'lblNumberTeeth
        Dim lblNumber_of_Teeth As New LabelKC
        ' The label is added after the pinion field. Order in colControlsSpur does not decide
        ' where a control appears, because placement comes only from the Left and Top set here.
        colControlsSpur.Add(lblNumber_of_Teeth)
        lblNumber_of_Teeth.Text = objOptions.Language.Number_of_Teeth.ToString & ":"
        lblNumber_of_Teeth.PropertyName = "Number_of_Teeth"
        ' 420 - 120 puts the label at 300. With a defaultWidth of 80, that leaves 20 px after the
        ' first half's fields end at 280.
        lblNumber_of_Teeth.Left = FirstGearColumnX - Name_As_Left
        lblNumber_of_Teeth.Top = columnY + 3

        '**** nudNumberTeethGear ****
        Dim nudNumberTeethGear As New NumericUpDownBoxKC
        colControlsSpur.Add(nudNumberTeethGear)
        With nudNumberTeethGear
            .IsReadOnly = False
            ' The gear box is set up like the pinion box, but it binds objSpurGear2 with
            ' PinionGearBoth.Gear and sits at SecondGearColumnX.
            .intValue = 20
            .Left = SecondGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            ' In this half, Gear always goes with objSpurGear2 and Pinion with objSpurGear1. Keep
            ' each control's component, ForPinionGearBoth and Column in step with one another.
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Number_of_teeth"
            .TabIndex = 4
            .Column = 2
        End With

        columnY += columnSpacingY
        ' A separate +5 opens the helix hand group. This row has no side button.
        columnY += 5

        'Lay Direction
        Dim lblHand_of_Helix As New LabelKC
        colControlsSpur.Add(lblHand_of_Helix)
        lblHand_of_Helix.Text = objOptions.Language.Hand_of_Helix.ToString & ":"
        lblHand_of_Helix.PropertyName = "Hand_of_Helix"
        lblHand_of_Helix.Top = columnY + 3
        lblHand_of_Helix.Left = FirstGearColumnX - Name_As_Left

        'Lay Direction
        Dim cboHand_of_Helix_Pinion As New ComboBoxKC
        colControlsSpur.Add(cboHand_of_Helix_Pinion)
        ' The pinion helix combo is filled from HelixDirection in value order, and no item is
        ' selected for it in this method.
        With cboHand_of_Helix_Pinion
            .Left = FirstGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Items.Clear()
            For Each item In [Enum].GetValues(GetType(HelixDirection))
                .Items.Add(item)
            Next
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Helix_Direction"
            .FontStyle = FontStyle.Regular
            .Column = 1
        End With

        Dim cboHand_of_Helix_Gear As New ComboBoxKC
        colControlsSpur.Add(cboHand_of_Helix_Gear)
        ' The gear combo gets its own copy of the HelixDirection items. The two combos do not
        ' share a list, so each is cleared and filled separately.
        With cboHand_of_Helix_Gear
            .Left = SecondGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Items.Clear()
            For Each item In [Enum].GetValues(GetType(HelixDirection))
                .Items.Add(item)
            Next
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Helix_Direction"
            .FontStyle = FontStyle.Regular
            .Column = 2
        End With

        columnY += columnSpacingY
        ' The +5 opens the diameter group, which runs through base diameter.
        columnY += 5

        ' '*** txtDiameter_Pitch_Pinion ****
        Dim txtDiameter_Pitch_Pinion As New TextBoxKC
        colControlsSpur.Add(txtDiameter_Pitch_Pinion)
        With txtDiameter_Pitch_Pinion
            ' Pitch diameter is editable in both columns. The major, minor and base diameter
            ' fields below are read-only.
            .IsReadOnly = False
            .Text = ""
            .Left = FirstGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            ' Both columns bind "Diameter_Pitch". The value each shows is told apart only by its
            ' component (objSpurGear1 or objSpurGear2) and by its ForPinionGearBoth.
            .PropertyName = "Diameter_Pitch"
            .TabIndex = 3
            .Column = 1
        End With

        Dim lblPitch_Diameter As New LabelKC
        colControlsSpur.Add(lblPitch_Diameter)
        lblPitch_Diameter.Text = objOptions.Language.Pitch_Diameter.ToString & ":"
        lblPitch_Diameter.PropertyName = "Pitch_Diameter"
        lblPitch_Diameter.Top = columnY + 3
        lblPitch_Diameter.Left = FirstGearColumnX - Name_As_Left

        'txtDiameter_Pitch_Gear
        Dim txtDiameter_Pitch_Gear As New TextBoxKC
        colControlsSpur.Add(txtDiameter_Pitch_Gear)
        With txtDiameter_Pitch_Gear
            .IsReadOnly = False
            .Text = ""
            .Left = SecondGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Diameter_Pitch"
            .TabIndex = 4
            .Column = 2
        End With

        Dim btnSpurDiameterPitch As New SideButtonKC
        colControlsSpur.Add(btnSpurDiameterPitch)
        With btnSpurDiameterPitch
            .Width = ControlBorderSpacingX
            ' Side buttons in this half sit at 420 - 10 = 410, flush against the left of the
            ' pinion column, even when they are bound to objSpurGear2 with PinionGearBoth.Gear.
            ' They take Column 0, not the 1 or 2 used by the fields.
            .Left = FirstGearColumnX - .Width
            .Top = columnY
            .Height = defaultHeight
            ' This is the only side button in the pinion/gear half bound to objSpurGear1 with
            ' Pinion. Every other side button in the half uses objSpurGear2 with Gear.
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .UniqueName = "SpurDiameterPitch"
            .ArrowInCenter = True
            .MouseOverText = "Operating Diameter"
            .Column = 0
        End With
        ' No +5 after pitch diameter, so the major diameter row stays in the same group.
        columnY += columnSpacingY

        'txtMajor_Diameter_Pinion
        colControlsSpur.Add(txtSpurMajorDiameterp)
        With txtSpurMajorDiameterp
            ' The major and minor diameter, addendum, dedendum, fillet radius and tooth thickness
            ' fields are module-level and read-only in both columns.
            .IsReadOnly = True
            .Text = ""
            .Left = FirstGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Diameter_Major"
            ' Major diameter sets TabIndex 3 for the pinion and 4 for the gear. The minor
            ' diameter, addendum, dedendum and fillet radius fields set no TabIndex at all.
            .TabIndex = 3
            .Column = 1
        End With

        'lblMajor_Diameter
        Dim lblMajor_Diameter As New LabelKC
        colControlsSpur.Add(lblMajor_Diameter)
        lblMajor_Diameter.Text = objOptions.Language.Major_Diameter.ToString & ":"
        lblMajor_Diameter.PropertyName = "Major_Diameter"
        lblMajor_Diameter.Top = columnY + 3
        lblMajor_Diameter.Left = FirstGearColumnX - Name_As_Left

        'txtMajor_Diameter_Gear
        colControlsSpur.Add(txtSpurMajorDiameterg)
        With txtSpurMajorDiameterg
            .IsReadOnly = True
            .Text = ""
            .Left = SecondGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Diameter_Major"
            .TabIndex = 4
            .Column = 2
        End With

        Dim btnSpurDiameterMajor As New SideButtonKC
        colControlsSpur.Add(btnSpurDiameterMajor)
        With btnSpurDiameterMajor
            .Width = ControlBorderSpacingX
            ' All side buttons in this half share Left 410, so they stack in one column at the
            ' pinion column's left edge, one per row that has a button.
            .Left = FirstGearColumnX - .Width
            .Top = columnY
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .UniqueName = "SpurDiameterMajor"
            .ArrowInCenter = True
            .MouseOverText = "Topping Adjustment"
            .Column = 0
        End With

        ' Minor diameter continues the diameter group without a gap.
        columnY += columnSpacingY

        '***** txtMinor_Diameter_Pinion *****
        colControlsSpur.Add(txtSpurMinorDiameterp)
        With txtSpurMinorDiameterp
            .IsReadOnly = True
            .Text = ""
            .Left = FirstGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Diameter_Minor"
            ' No TabIndex is set here, unlike the major and base diameter fields on the rows
            ' around it.
            .Column = 1
        End With

        'lblMinor_Diameter
        Dim lblMinor_Diameter As New LabelKC
        colControlsSpur.Add(lblMinor_Diameter)
        lblMinor_Diameter.Text = objOptions.Language.Minor_Diameter.ToString & ":"
        lblMinor_Diameter.PropertyName = "Minor_Diameter"
        lblMinor_Diameter.Top = columnY + 3
        lblMinor_Diameter.Left = FirstGearColumnX - Name_As_Left

        '*txtMinor_Diameter_Gear 
        colControlsSpur.Add(txtSpurMinorDiameterg)
        With txtSpurMinorDiameterg
            .IsReadOnly = True
            .Text = ""
            .Left = SecondGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Diameter_Minor"
            .Column = 2
        End With

        '*btnSpurDiameterMinor
        Dim btnSpurDiameterMinor As New SideButtonKC
        colControlsSpur.Add(btnSpurDiameterMinor)
        With btnSpurDiameterMinor
            .Width = ControlBorderSpacingX
            ' Same 410 position as the other buttons in this half, on the minor diameter row.
            .Left = FirstGearColumnX - .Width
            .Top = columnY
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .UniqueName = "SpurDiameterMinor"
            .ArrowInCenter = True
            .MouseOverText = "True Involute Form"
            .Column = 0
        End With

        columnY += columnSpacingY

        '*txtBase_Diameter_Pinion
        Dim txtBase_Diameter_Pinion As New TextBoxKC
        colControlsSpur.Add(txtBase_Diameter_Pinion)
        With txtBase_Diameter_Pinion
            .IsReadOnly = True
            .Text = ""
            .Left = FirstGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Diameter_Base"
            .TabIndex = 3
            .Column = 1
        End With

        Dim lblBase_Diameter As New LabelKC
        colControlsSpur.Add(lblBase_Diameter)
        lblBase_Diameter.Text = objOptions.Language.Base_Diameter.ToString & ":"
        lblBase_Diameter.PropertyName = "Base_Diameter"
        lblBase_Diameter.Top = columnY + 3
        lblBase_Diameter.Left = FirstGearColumnX - Name_As_Left

        '*txtBase_Diameter_Gear
        Dim txtBase_Diameter_Gear As New TextBoxKC
        colControlsSpur.Add(txtBase_Diameter_Gear)
        With txtBase_Diameter_Gear
            .IsReadOnly = True
            .Text = ""
            .Left = SecondGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Diameter_Base"
            .TabIndex = 4
            .Column = 2
        End With

        columnY += columnSpacingY
        ' The +5 opens the addendum group: addendum, dedendum, the modification coefficient and
        ' the modification.
        columnY += 5

        '*txtAddendum_Pinion
        colControlsSpur.Add(txtSpurAddendump)
        ' The module-level addendum field is read-only and bound to objSpurGear1 with Pinion.
        With txtSpurAddendump
            .IsReadOnly = True
            .Text = ""
            .Left = FirstGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Addendum"
            .Column = 1
        End With

        '*lblAddendum
        Dim lblAddendum As New LabelKC
        colControlsSpur.Add(lblAddendum)
        lblAddendum.Text = objOptions.Language.Addendum.ToString & ":"
        lblAddendum.PropertyName = "Addendum"
        lblAddendum.Top = columnY + 3
        ' Every label in this half sits at FirstGearColumnX - 120, left of the pinion column and
        ' its side buttons.
        lblAddendum.Left = FirstGearColumnX - Name_As_Left

        '*txtAddendum_Gear
        colControlsSpur.Add(txtSpurAddendumg)
        With txtSpurAddendumg
            .IsReadOnly = True
            .Text = ""
            .Left = SecondGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Addendum"
            .Column = 2
        End With

        ' Dedendum follows addendum with no gap.
        columnY += columnSpacingY

        '*txtDedendum_Pinion
        colControlsSpur.Add(txtSpurDedendump)
        ' The dedendum fields are module-level and read-only, like the addendum fields above.
        With txtSpurDedendump
            .IsReadOnly = True
            .Text = ""
            .Left = FirstGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Dedendum"
            .Column = 1
        End With

        '*lblDedendum
        Dim lblDedendum As New LabelKC
        colControlsSpur.Add(lblDedendum)
        lblDedendum.Text = objOptions.Language.Dedendum.ToString & ":"
        lblDedendum.PropertyName = "Dedendum"
        lblDedendum.Top = columnY + 3
        lblDedendum.Left = FirstGearColumnX - Name_As_Left

        '*txtDedendum_Gear *
        colControlsSpur.Add(txtSpurDedendumg)
        With txtSpurDedendumg
            .IsReadOnly = True
            .Text = ""
            .Left = SecondGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Dedendum"
            .Column = 2
        End With

        ' The modification coefficient row comes next, still in the addendum group.
        columnY += columnSpacingY

        'txtAddendum_Modification_Coefficient_Pinion
        Dim txtAddendum_Modification_Coefficient_Pinion As New TextBoxKC
        colControlsSpur.Add(txtAddendum_Modification_Coefficient_Pinion)
        ' The addendum modification coefficient is editable in both columns. It sets TabIndex 3 on
        ' the pinion side and 4 on the gear side.
        With txtAddendum_Modification_Coefficient_Pinion
            .IsReadOnly = False
            .Text = ""
            .Left = FirstGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Addendum_Modification_Coefficient"
            .TabIndex = 3
            .Column = 1
        End With

        'lblAdd_Mod_Coef
        Dim lblAdd_Mod_Coef As New LabelKC
        ' The label's PropertyName is "Add_Mod_Coef", while both fields bind
        ' "Addendum_Modification_Coefficient".
        colControlsSpur.Add(lblAdd_Mod_Coef)
        lblAdd_Mod_Coef.Text = objOptions.Language.Add_Mod_Coef.ToString & ":"
        lblAdd_Mod_Coef.PropertyName = "Add_Mod_Coef"
        lblAdd_Mod_Coef.Top = columnY + 3
        lblAdd_Mod_Coef.Left = FirstGearColumnX - Name_As_Left

        'txtAdd_Mod_Coef --Gear-
        Dim txtAdd_Mod_Coef As New TextBoxKC
        colControlsSpur.Add(txtAdd_Mod_Coef)
        With txtAdd_Mod_Coef
            .IsReadOnly = False
            .Text = ""
            .Left = SecondGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Addendum_Modification_Coefficient"
            .TabIndex = 4
            .Column = 2
        End With

        ' Addendum modification continues the group with no gap.
        columnY += columnSpacingY

        'txtAddendum_Modification_Pinion
        Dim txtAddendum_Modification_Pinion As New TextBoxKC
        colControlsSpur.Add(txtAddendum_Modification_Pinion)
        ' This field is editable and binds "Addendum_Modification", a separate property from the
        ' coefficient on the row above.
        With txtAddendum_Modification_Pinion
            .IsReadOnly = False
            .Text = ""
            .Left = FirstGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Addendum_Modification"
            .TabIndex = 3
            .Column = 1
        End With

        'lblAddendum_Mod
        Dim lblAddendum_Mod As New LabelKC
        colControlsSpur.Add(lblAddendum_Mod)
        lblAddendum_Mod.Text = objOptions.Language.Addendum_Mod.ToString & ":"
        lblAddendum_Mod.PropertyName = "Addendum_Mod"
        lblAddendum_Mod.Top = columnY + 3
        lblAddendum_Mod.Left = FirstGearColumnX - Name_As_Left

        'txtAddendum_Modification_Gear 
        Dim txtAddendum_Modification_Gear As New TextBoxKC
        colControlsSpur.Add(txtAddendum_Modification_Gear)
        With txtAddendum_Modification_Gear
            .IsReadOnly = False
            .Text = ""
            .Left = SecondGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Addendum_Modification"
            .TabIndex = 4
            .Column = 2
        End With

        'btnSpurAddendumModification
        Dim btnSpurAddendumModification As New SideButtonKC
        colControlsSpur.Add(btnSpurAddendumModification)
        With btnSpurAddendumModification
            .Width = ControlBorderSpacingX
            .Left = FirstGearColumnX - .Width
            .Top = columnY
            .Height = defaultHeight
            ' Its hover text is "Contact Ratio" while its UniqueName names the addendum
            ' modification row. Code that finds it uses the UniqueName.
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .UniqueName = "SpurAddendumModification"
            .ArrowInCenter = True
            .MouseOverText = "Contact Ratio"
            .Column = 0
        End With

        columnY += columnSpacingY
        ' The +5 opens the depth and tooth group, which runs down to the visibility row.
        columnY += 5

        'txtWhole_Depth Pinion
        Dim txtWhole_Depth_Pinion As New TextBoxKC
        colControlsSpur.Add(txtWhole_Depth_Pinion)
        ' Whole depth is read-only yet keeps TabIndex 3 and 4, like the base diameter and tooth
        ' thickness fields.
        With txtWhole_Depth_Pinion
            .IsReadOnly = True
            .Text = ""
            .Left = FirstGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Whole_Depth"
            .TabIndex = 3
            .Column = 1
        End With

        Dim lblWhole_Depth As New LabelKC
        colControlsSpur.Add(lblWhole_Depth)
        lblWhole_Depth.Text = objOptions.Language.Whole_Depth.ToString & ":"
        lblWhole_Depth.PropertyName = "Whole_Depth"
        lblWhole_Depth.Top = columnY + 3
        lblWhole_Depth.Left = FirstGearColumnX - Name_As_Left

        'txtWhole_Depth Gear
        Dim txtWhole_Depth_Gear As New TextBoxKC
        colControlsSpur.Add(txtWhole_Depth_Gear)
        With txtWhole_Depth_Gear
            .IsReadOnly = True
            .Text = ""
            .Left = SecondGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Whole_Depth"
            .TabIndex = 4
            .Column = 2
        End With

        Dim btnSpurWholeDepth As New SideButtonKC
        colControlsSpur.Add(btnSpurWholeDepth)
        With btnSpurWholeDepth
            .Width = ControlBorderSpacingX
            ' The whole depth button sits at the shared 410 Left on this row. Its hover text
            ' "Profile Modification" differs from its UniqueName.
            .Left = FirstGearColumnX - .Width
            .Top = columnY
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .UniqueName = "SpurWholeDepth"
            .ArrowInCenter = True
            .MouseOverText = "Profile Modification"
            .Column = 0
        End With

        ' Fillet radius follows without a gap.
        columnY += columnSpacingY

        ' txtSpurFilletRadiusp is module-level and read-only, with no TabIndex.
        colControlsSpur.Add(txtSpurFilletRadiusp)
        With txtSpurFilletRadiusp
            .IsReadOnly = True
            .Text = ""
            .Left = FirstGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Fillet_Radius"
            .Column = 1
        End With

        'lblFillet_Radius
        Dim lblFillet_Radius As New LabelKC
        colControlsSpur.Add(lblFillet_Radius)
        lblFillet_Radius.Text = objOptions.Language.Fillet_Radius.ToString & ":"
        lblFillet_Radius.PropertyName = "Fillet_Radius"
        lblFillet_Radius.Top = columnY + 3
        lblFillet_Radius.Left = FirstGearColumnX - Name_As_Left

        'txtFillet_Radius - Gear
        colControlsSpur.Add(txtSpurFilletRadiusg)
        With txtSpurFilletRadiusg
            .IsReadOnly = True
            .Text = ""
            .Left = SecondGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Fillet_Radius"
            .Column = 2
        End With

        'btnSpurFilletRadius - Gear
        Dim btnSpurFilletRadius As New SideButtonKC
        colControlsSpur.Add(btnSpurFilletRadius)
        With btnSpurFilletRadius
            .Width = ControlBorderSpacingX
            ' The fillet radius button's hover text "Tooth Tip Radius" names a different quantity
            ' from the field on its row.
            .Left = FirstGearColumnX - .Width
            .Top = columnY
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .UniqueName = "SpurFilletRadius"
            .ArrowInCenter = True
            .MouseOverText = "Tooth Tip Radius"
            .Column = 0
        End With

        ' The backlash row follows with no gap.
        columnY += columnSpacingY

        'txtBacklash Pinion --green--
        Dim txtBacklash_Pinion As New TextBoxKC
        colControlsSpur.Add(txtBacklash_Pinion)
        ' Backlash is editable in both columns, each bound to its own gear object.
        With txtBacklash_Pinion
            .IsReadOnly = False
            .Text = ""
            .Left = FirstGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Backlash"
            .TabIndex = 3
            .Column = 1
        End With

        'lblBacklash_Pinion --green--
        Dim lblBacklash As New LabelKC
        colControlsSpur.Add(lblBacklash)
        ' The With block sets the same four members that the other labels set line by line, with
        ' the same +3 and 120 offsets.
        With lblBacklash
            .Text = objOptions.Language.Backlash.ToString & ":"
            .PropertyName = "Backlash"
            .Top = columnY + 3
            .Left = FirstGearColumnX - Name_As_Left
        End With

        'txtBacklash Gear -red-
        Dim txtBacklash_Gear As New TextBoxKC
        colControlsSpur.Add(txtBacklash_Gear)
        With txtBacklash_Gear
            .IsReadOnly = False
            .Text = ""
            .Left = SecondGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Backlash"
            .TabIndex = 4
            .Column = 2
        End With

        ' The backlash button uses the shared 410 position. It sets no Column, as the note by the
        ' face width button says.
        Dim btnSpurBacklash As New SideButtonKC
        colControlsSpur.Add(btnSpurBacklash)
        With btnSpurBacklash
            .Width = ControlBorderSpacingX
            .Left = FirstGearColumnX - .Width
            .Top = columnY
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .UniqueName = "SpurBacklash"
            .ArrowInCenter = True
            .MouseOverText = "AMGA Backlash"
        End With

        columnY += columnSpacingY

        'lblTooth_Thickness
        Dim lblTooth_Thickness As New LabelKC
        ' Here the label is added before both fields. This changes only its place in
        ' colControlsSpur, not on screen.
        colControlsSpur.Add(lblTooth_Thickness)
        With lblTooth_Thickness
            .Text = objOptions.Language.Tooth_Thickness.ToString & ":"
            .PropertyName = "Tooth_Thickness"
            .Top = columnY + 3
            .Left = FirstGearColumnX - Name_As_Left
        End With

        '*txtTooth_Thickness - Pinion*
        colControlsSpur.Add(txtSpurToothThicknessp)
        ' The tooth thickness fields are module-level and read-only, with TabIndex 3 for the
        ' pinion and 4 for the gear.
        With txtSpurToothThicknessp
            .IsReadOnly = True
            .Text = ""
            .Left = FirstGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Tooth_Thickness"
            .TabIndex = 3
            .Column = 1
        End With

        '******* txtTooth_Thickness - Gear ********
        colControlsSpur.Add(txtSpurToothThicknessg)
        With txtSpurToothThicknessg
            .IsReadOnly = True
            .Text = ""
            .Left = SecondGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Tooth_Thickness"
            .TabIndex = 4
            .Column = 2
        End With

        '*btnSpurToothThickness *
        Dim btnSpurToothThickness As New SideButtonKC
        colControlsSpur.Add(btnSpurToothThickness)
        ' This button and the space width button below both sit at 410 on their own rows, bound to
        ' objSpurGear2.
        With btnSpurToothThickness
            .Width = ControlBorderSpacingX
            .Left = FirstGearColumnX - .Width
            .Top = columnY
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .UniqueName = "SpurToothThickness"
            .ArrowInCenter = True
            .MouseOverText = "Tooth Thickness and Hob Protuberance"
            .Column = 0
        End With

        columnY += columnSpacingY

        'lblSpace_Width
        Dim lblSpace_Width As New LabelKC
        colControlsSpur.Add(lblSpace_Width)
        lblSpace_Width.Text = objOptions.Language.Space_Width.ToString & ":"
        lblSpace_Width.PropertyName = "Space_Width"
        lblSpace_Width.Top = columnY + 3
        lblSpace_Width.Left = FirstGearColumnX - Name_As_Left

        '*txtSpace_Width - Pinion*
        Dim txtSpace_Width_Pinion As New TextBoxKC
        ' The space width fields are locals and read-only in both columns.
        colControlsSpur.Add(txtSpace_Width_Pinion)
        With txtSpace_Width_Pinion
            .IsReadOnly = True
            .Text = ""
            .Left = FirstGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Space_Width"
            .TabIndex = 3
            .Column = 1
        End With

        '*txtSpace_Width - Gear* -
        Dim txtSpace_Width_Gear As New TextBoxKC
        colControlsSpur.Add(txtSpace_Width_Gear)
        With txtSpace_Width_Gear
            .IsReadOnly = True
            .Text = ""
            .Left = SecondGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Space_Width"
            .TabIndex = 4
            .Column = 2
        End With

        '*btnSpurSpaceWidth* --->
        Dim btnSpurSpaceWidth As New SideButtonKC
        colControlsSpur.Add(btnSpurSpaceWidth)
        With btnSpurSpaceWidth
            .Width = ControlBorderSpacingX
            .Left = FirstGearColumnX - .Width
            .Top = columnY
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .UniqueName = "SpurSpaceWidth"
            .ArrowInCenter = True
            .MouseOverText = "Space Width"
            .Column = 0
        End With

        ' Face width follows with no gap.
        columnY += columnSpacingY

        'txtFace_Width - Pinion
        Dim txtFace_Width_Pinion As New TextBoxKC
        colControlsSpur.Add(txtFace_Width_Pinion)
        ' Face width is editable in both columns.
        With txtFace_Width_Pinion
            .IsReadOnly = False
            .Text = ""
            .Left = FirstGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Face_Width"
            .TabIndex = 3
            .Column = 1
        End With

        'lblFace_Width
        Dim lblFace_Width As New LabelKC
        colControlsSpur.Add(lblFace_Width)
        With lblFace_Width
            .Text = objOptions.Language.Face_Width.ToString & ":"
            .PropertyName = "Face_Width"
            .Top = columnY + 3
            .Left = FirstGearColumnX - Name_As_Left
        End With

        'txtFace_Width - Gear
        Dim txtFace_Width_Gear As New TextBoxKC
        colControlsSpur.Add(txtFace_Width_Gear)
        With txtFace_Width_Gear
            .IsReadOnly = False
            .Text = ""
            .Left = SecondGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Face_Width"
            .TabIndex = 4
            .Column = 2
        End With

        'btnSpurFaceWidth
        Dim btnSpurFaceWidth As New SideButtonKC
        colControlsSpur.Add(btnSpurFaceWidth)
        With btnSpurFaceWidth
            .Width = ControlBorderSpacingX
            .Left = FirstGearColumnX - .Width
            .Top = columnY
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .UniqueName = "SpurFaceWidth"
            .ArrowInCenter = True
            ' This button and btnSpurBacklash set no Column, unlike the other side buttons in this
            ' half.
            .MouseOverText = "Crowning"
        End With

        ' The rack depth row is the last row of text fields.
        columnY += columnSpacingY

        ' '*** txtPitch_Depth_of_Rack_Pinion ****
        Dim txtPitch_Depth_of_Rack_Pinion As New TextBoxKC
        ' The rack depth field is editable. The label's PropertyName is "Rack_Depth", while the
        ' field binds "Pitch_Depth_of_Rack".
        colControlsSpur.Add(txtPitch_Depth_of_Rack_Pinion)
        With txtPitch_Depth_of_Rack_Pinion
            .IsReadOnly = False
            .Text = ""
            .Left = FirstGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Pitch_Depth_of_Rack"
            .TabIndex = 3
            .Column = 1
        End With

        'lblRack_Depth
        Dim lblRack_Depth As New LabelKC
        colControlsSpur.Add(lblRack_Depth)
        With lblRack_Depth
            .Text = objOptions.Language.Rack_Depth.ToString & ":"
            .PropertyName = "Rack_Depth"
            .Top = columnY + 3
            .Left = FirstGearColumnX - Name_As_Left
        End With

        '*txtPitch_Depth_of_Rack_Gear
        Dim txtPitch_Depth_of_Rack_Gear As New TextBoxKC
        colControlsSpur.Add(txtPitch_Depth_of_Rack_Gear)
        With txtPitch_Depth_of_Rack_Gear
            .IsReadOnly = False
            .Text = ""
            .Left = SecondGearColumnX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Pitch_Depth_of_Rack"
            .TabIndex = 4
            .Column = 2
        End With

        ' The visibility row follows with no gap. Its check boxes are shorter than the fields, so
        ' they are offset within the row instead.
        columnY += columnSpacingY

        'lblVisible
        Dim lblVisible As New LabelKC
        colControlsSpur.Add(lblVisible)
        ' The Visible label uses the same +3 offset as the field labels, although the check boxes
        ' beside it use +2.
        lblVisible.Text = objOptions.Language.Visible.ToString & ":"
        lblVisible.PropertyName = "Visible"
        lblVisible.Top = columnY + 3
        lblVisible.Left = FirstGearColumnX - Name_As_Left

        'chkVisible Pinion
        Dim chkVisible_Pinion As New CheckBoxKC
        colControlsSpur.Add(chkVisible_Pinion)
        With chkVisible_Pinion
            ' The 12 px box is centred on the column's midpoint: Left = column + defaultWidth / 2
            ' - 6. For example, with defaultWidth 80 the pinion box runs from 454 to 466 around
            ' the midpoint 460. Top + 2 drops it into the row.
            .Left = FirstGearColumnX + defaultWidth / 2 - 6
            .Top = columnY + 2
            .Text = ""
            ' A fixed 12 × 12 size, rather than defaultHeight, is what lets the - 6 in Left centre
            ' the box on the column.
            .Width = 12
            .Height = 12
            .Components.Add(objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            ' Unlike the other per-gear fields, which share one PropertyName across both columns,
            ' the two check boxes use distinct names ("Visiblep" and "Visibleg").
            .PropertyName = "Visiblep"
            ' Both boxes start ticked on every call, whatever they showed before.
            .Checked = True
        End With

        'chkVisible_Gear 
        Dim chkVisible_Gear As New CheckBoxKC
        colControlsSpur.Add(chkVisible_Gear)
        With chkVisible_Gear
            ' The gear box mirrors the pinion box: centred on the gear column, bound to
            ' objSpurGear2 with Gear, and PropertyName "Visibleg".
            .Left = SecondGearColumnX + defaultWidth / 2 - 6
            .Top = columnY + 2
            .Text = ""
            .Width = 12
            .Height = 12
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Visibleg"
            .Checked = True
        End With

        '----------------------buttons-------------------------------
        Dim ControlBorderSpacingY As Int16 = 18
        ' Each navigation button is 65 px tall, and the same value is the step between their Tops,
        ' so the buttons touch with no gap.
        Dim buttonHeight As Int16 = 65

        ' TitleWidth is the navigation buttons' width, 14 px.
        Dim TitleWidth As Int16 = 14
        ' The first navigation button starts at Y 24. Later buttons take their Top from this
        ' running value after each += buttonHeight.
        Dim FirstButtonY As Int16 = 24

        'CAD
        colControlsSpur.Add(btnCADspur)
        With btnCADspur
            ' ControlBorderSpacingY is used here as a horizontal offset. The button starts 18 px
            ' inside Form1's outer width and is 14 px wide, leaving 4 px. Left is computed once
            ' from Form1.Width at this call, so it does not follow later resizes by itself.
            .Left = (Form1.Width) - ControlBorderSpacingY
            ' Navigation buttons stack downward from Y 24 in steps of buttonHeight (65): CAD 24,
            ' Planet 89, Hub 154, Balance 219, Inspect 284, Sizing 349, Options 414, with the last
            ' ending at 479. A new button needs its own FirstButtonY += buttonHeight before it.
            .Top = FirstButtonY
            .Width = TitleWidth
            .Height = buttonHeight
            ' Caption and PropertyName both come from the Language member name, "CAD". The other
            ' navigation buttons follow the same pairing.
            .Text = objOptions.Language.CAD.ToString
            .PropertyName = "CAD"
            ' The navigation buttons are bound to objFormControls rather than to any gear object,
            ' and all seven set VisibleEnabledOnRetractedOnly to False.
            .Components.Add(objFormControls)
            ' UniqueName "SpurCAD" identifies the button. The other navigation buttons take "Spur"
            ' plus their section name.
            .UniqueName = "SpurCAD"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            ' Vertical text is what lets the caption fit in a button only 14 px wide and 65 px
            ' tall.
            .Alignment = StringFormatFlags.DirectionVertical
        End With

        'PLANET
        FirstButtonY += buttonHeight

        ' This button is set up like the CAD button. Only its caption, PropertyName and UniqueName
        ' differ.
        colControlsSpur.Add(btnPlanetSpur)
        With btnPlanetSpur
            .Left = (Form1.Width) - ControlBorderSpacingY
            .Top = FirstButtonY
            .Width = TitleWidth
            .Height = buttonHeight
            .Text = objOptions.Language.Planetary.ToString
            .PropertyName = "Planetary"
            .Components.Add(objFormControls)
            .UniqueName = "SpurPlanet"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            .Alignment = StringFormatFlags.DirectionVertical
        End With

        'HUB
        FirstButtonY += buttonHeight

        colControlsSpur.Add(btnHubSpur)
        With btnHubSpur
            .Left = (Form1.Width) - ControlBorderSpacingY
            .Top = FirstButtonY
            .Width = TitleWidth
            .Height = buttonHeight
            .Text = objOptions.Language.Hub.ToString
            .PropertyName = "Hub"
            .Components.Add(objFormControls)
            .UniqueName = "SpurHub"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            .Alignment = StringFormatFlags.DirectionVertical
        End With


        'BALANCE
        FirstButtonY += buttonHeight

        colControlsSpur.Add(btnBalanceSpur)
        With btnBalanceSpur
            .Left = (Form1.Width) - ControlBorderSpacingY
            .Top = FirstButtonY
            .Width = TitleWidth
            .Height = buttonHeight
            .Text = objOptions.Language.Balance.ToString
            .PropertyName = "Balance"
            .Components.Add(objFormControls)
            .UniqueName = "SpurBalance"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            .Alignment = StringFormatFlags.DirectionVertical
        End With


        'INSPECT
        FirstButtonY += buttonHeight

        colControlsSpur.Add(btnInspectSpur)
        With btnInspectSpur
            .Left = (Form1.Width) - ControlBorderSpacingY
            .Top = FirstButtonY
            .Width = TitleWidth
            .Height = buttonHeight
            .Text = objOptions.Language.Inspect.ToString
            .PropertyName = "Inspect"
            .Components.Add(objFormControls)
            .UniqueName = "SpurInspect"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            .Alignment = StringFormatFlags.DirectionVertical
        End With


        'SIZING
        FirstButtonY += buttonHeight
        colControlsSpur.Add(btnSizingSpur)
        With btnSizingSpur
            .Left = (Form1.Width) - ControlBorderSpacingY
            .Top = FirstButtonY
            .Width = TitleWidth
            .Height = buttonHeight
            .Text = objOptions.Language.Sizing.ToString
            .PropertyName = "Sizing"
            .Components.Add(objFormControls)
            .UniqueName = "SpurSizing"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            .Alignment = StringFormatFlags.DirectionVertical
        End With

        'OPTIONS
        FirstButtonY += buttonHeight
        colControlsSpur.Add(btnOptionsSpur)
        With btnOptionsSpur
            .Left = (Form1.Width) - ControlBorderSpacingY
            .Top = FirstButtonY
            .Width = TitleWidth
            .Height = buttonHeight
            .Text = objOptions.Language.Options.ToString
            .PropertyName = "Options"
            .Components.Add(objFormControls)
            .UniqueName = "SpurOptions"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            .Alignment = StringFormatFlags.DirectionVertical
        End With
        ' This leaves FirstButtonY at 479, the bottom of the options button. Nothing after this
        ' line in the method reads it.
        FirstButtonY += buttonHeight

        'Store left positions so they can be adjusted when Font is changed
        For Each ctr In colControlsSpur
            ' This loop must stay after every Left assignment in the method. A control added to
            ' colControlsSpur or moved after it keeps an out-of-date LeftOrigin, or none at all.
            ' It only covers controls in colControlsSpur at this point.
            ctr.LeftOrigin = ctr.Left
        Next

    End Sub


End Module
