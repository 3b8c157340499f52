Partial Friend Module CreateControls
    ''' <summary>
    ''' Builds every label, field and button of the bevel screen into colControlsBevel. The left
    ''' column holds the shared settings, and two right-hand columns hold the pinion and gear
    ''' values. The sub-panel builders above run before the clear below, so anything they add to
    ''' colControlsBevel is removed again.
    ''' </summary>
    Public Sub CreateControlsBevel()

        ' The builders are called as plain statements and nothing from them is used in this
        ' method. They also run before columnY is reset to 45 further down, so whatever they leave
        ' in that shared value has no effect on the rows placed here.
        CreateControlsBevelCAD()
        CreateControlsBevelAnnotate()
        CreateControlsBevelHub()
        CreateControlsBevelInspect()
        CreateControlsBevelHunting()
        CreateControlsBevelCrowning()

        ' CreateControlsBevelDIN3967 is called apart from the group above, but at the same point
        ' in the sequence: after the other builders and before the clear.
        CreateControlsBevelDIN3967()

        ' Clearing lets a repeat call rebuild the screen without doubling every control. The guard
        ' covers only the Clear; the Add calls below still need the collection to exist.
        If colControlsBevel Is Nothing = False Then
            ' Clear empties the collection without discarding the controls. Instances held
            ' elsewhere, such as txtBevelAddendump or btnCADbevel, survive it and are added back
            ' further down, with their position and text set again.
            colControlsBevel.Clear()
        End If

        ' In the left column, labels start at LeftLabels - LabelIndent (210 - 170 = 40) and fields
        ' start at LeftLabels (210).
        Dim sideButtonWidth As Short = 10
        Dim LeftLabels As Short = 210
        ' columnY is shared module state. Resetting it here makes the left column start at 45
        ' wherever an earlier build left it.
        columnY = 45
        Dim LabelIndent As Short = 170

        Dim labFixed1 As New LabelKC
        ' Each control goes into colControlsBevel as soon as it is created and is configured
        ' afterwards. The collection holds the object itself, so the assignments that follow still
        ' reach the entry the screen uses.
        colControlsBevel.Add(labFixed1)
        ' The caption is read from objOptions.Language once, while the screen is built, and ":" is
        ' appended to it. A later change of language shows on this label only after this method
        ' runs again.
        labFixed1.Text = objOptions.Language.Bevel_Type.ToString & ":"
        ' A label's PropertyName repeats the name of the Language member its text came from, while
        ' a field's PropertyName names the bevel property it edits. For this row the two match,
        ' but on several rows below they differ.
        labFixed1.PropertyName = "Bevel_Type"
        ' The label sits 3 below the row top so its text lines up with the field beside it. Every
        ' label below uses the same offset.
        labFixed1.Top = columnY + 3
        labFixed1.Left = LeftLabels - LabelIndent
        ' The order of Add calls fixes the order of entries in colControlsBevel, not where
        ' controls appear. Placement comes only from each control's Left and Top, so the label
        ' here can be added before its field and the result rows further down can add the field
        ' first.
        Dim cbBevel_Type As New ComboBoxKC
        colControlsBevel.Add(cbBevel_Type)
        With cbBevel_Type
            ' The type and method boxes start half a field width left of LeftLabels and are 1.5
            ' widths wide. Their right edge therefore still meets the other fields' right edge at
            ' LeftLabels + defaultWidth. With a defaultWidth of 80: left 170, width 120, right
            ' edge 290 = 210 + 80.
            .Left = LeftLabels - defaultWidth * 0.5
            .Top = columnY
            .Width = defaultWidth * 1.5
            .Height = defaultHeight
            .Items.Clear()
            ' The items are the enum values themselves. The list shows each value's name and is
            ' ordered by underlying value.
            For Each enumItm In [Enum].GetValues(GetType(Bevel.BevelType))
                .Items.Add(enumItm)
            Next
            ' One control serves both bevel objects, so this row has no separate gear field.
            .Components.Add(objBevel01)
            .Components.Add(objBevel02)
            ' The shared rows follow one pattern: both bevel objects are attached and the flag is
            ' Both. Per-member rows attach a single object and are flagged Pinion or Gear to match
            ' it.
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "Bevel_Type"
            .FontStyle = FontStyle.Regular
        End With
        ' The extra 5 after a row opens a gap that separates groups of rows. Rows without it sit
        ' directly below one another.
        columnY += columnSpacingY
        ' Starting from 45, the method row's Top becomes 45 + columnSpacingY + 5. With a
        ' columnSpacingY of 25 that is 75, against 70 without the gap.
        columnY += 5

        Dim labModMeth1 As New LabelKC
        colControlsBevel.Add(labModMeth1)
        labModMeth1.Text = objOptions.Language.Manufacturing_Method_Bevel.ToString & ":"
        labModMeth1.PropertyName = "Manufacturing_Method_Bevel"
        labModMeth1.Top = columnY + 3
        labModMeth1.Left = LeftLabels - LabelIndent

        Dim cbManuBevel As New ComboBoxKC
        colControlsBevel.Add(cbManuBevel)
        With cbManuBevel
            .Left = LeftLabels - defaultWidth * 0.5
            .Top = columnY
            .Width = defaultWidth * 1.5
            .Height = defaultHeight
            .Items.Clear()
            For Each enumItm In [Enum].GetValues(GetType(Bevel.ManuFacturingMethod))
                .Items.Add(enumItm)
            Next
            .Components.Add(objBevel01)
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Both
            ' The field binds to Manufacturing_Method while its label keeps the language name
            ' Manufacturing_Method_Bevel, so a label and its field need not share a name.
            .PropertyName = "Manufacturing_Method"
            .FontStyle = FontStyle.Regular
        End With
        ' Only objBevel01 is attached here and the button is flagged Pinion, although the method
        ' box it sits next to serves both objects.
        Dim sbBevelTols As New SideButtonKC
        colControlsBevel.Add(sbBevelTols)
        With sbBevelTols
            .Width = sideButtonWidth
            ' This reads cbManuBevel's final Left and Width, so those must be set before this
            ' line. The button touches the box's right edge.
            .Left = cbManuBevel.Left + cbManuBevel.Width
            ' Top is read before the row advance below, so the button shares the method row and
            ' does not drop to the next one.
            .Top = columnY
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            ' UniqueName, not PropertyName, identifies this button, and it is given no
            ' PropertyName. Its mouse-over text below is a fixed English string, not an entry from
            ' objOptions.Language, so it stays the same whatever language is chosen.
            .UniqueName = "BevelTolerancesAndClass"
            .ArrowInCenter = True
            .MouseOverText = "DIN Allowance and Tolerance"
        End With

        columnY += columnSpacingY
        ' This gap closes the method row. The AGMA class row that follows stands alone in its
        ' group, with another gap after it.
        columnY += 5

        Dim labFixed2 As New LabelKC
        colControlsBevel.Add(labFixed2)
        labFixed2.Text = objOptions.Language.AGMA_Class.ToString & ":"
        labFixed2.PropertyName = "AGMA_Class"
        labFixed2.Top = columnY + 3
        labFixed2.Left = LeftLabels - LabelIndent
        Dim cbBevel_AGMA_Class As New ComboBoxKC
        colControlsBevel.Add(cbBevel_AGMA_Class)
        With cbBevel_AGMA_Class
            ' From here on, the shared fields start at LeftLabels and are a single default width
            ' wide.
            .Left = LeftLabels
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Items.Clear()
            For Each enumItm In [Enum].GetValues(GetType(Bevel.AGMA))
                .Items.Add(enumItm)
            Next
            .Components.Add(objBevel01)
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "AGMA_Class"
            .FontStyle = FontStyle.Regular
        End With

        columnY += columnSpacingY
        columnY += 5

        Dim labFixed3 As New LabelKC
        colControlsBevel.Add(labFixed3)
        labFixed3.Text = objOptions.Language.Diametral_Pitch.ToString & ":"
        labFixed3.PropertyName = "Diametral_Pitch"
        labFixed3.Left = LeftLabels - LabelIndent
        labFixed3.Top = columnY + 3
        Dim txtBevel_Diametral_Pitch As New TextBoxKC
        colControlsBevel.Add(txtBevel_Diametral_Pitch)

        With txtBevel_Diametral_Pitch
            ' Every text field in this method starts with empty Text. No value is read from
            ' objBevel01 or objBevel02 here, so the fields stay blank until something else fills
            ' them.
            .Text = ""
            .Top = columnY
            .Left = LeftLabels
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "Diametral_Pitch"
            ' Diametral pitch is the only left-column field given TabIndex 1. The other editable
            ' fields in this column are not given a TabIndex here, while the read-only results
            ' further down take 3.
            .TabIndex = 1
        End With

        ' There is no extra 5 here. Diametral pitch, module and circular pitch form one group of
        ' three rows stacked directly under each other.
        columnY += columnSpacingY
        Dim labFixed4 As New LabelKC
        colControlsBevel.Add(labFixed4)
        labFixed4.Text = objOptions.Language.Module_.ToString & ":"
        labFixed4.PropertyName = "Module_"
        labFixed4.Top = columnY + 3
        labFixed4.Left = LeftLabels - LabelIndent
        Dim txtBevel_Module As New TextBoxKC
        colControlsBevel.Add(txtBevel_Module)
        With txtBevel_Module
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = LeftLabels
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Both
            ' The bevel property is Modular, not the Module_ name the label carries.
            .PropertyName = "Modular"
        End With

        columnY += columnSpacingY
        Dim labFixed5 As New LabelKC
        colControlsBevel.Add(labFixed5)
        labFixed5.Text = objOptions.Language.Circular_Pitch.ToString & ":"
        labFixed5.PropertyName = "Circular_Pitch"
        labFixed5.Top = columnY + 3
        labFixed5.Left = LeftLabels - LabelIndent
        Dim txtBevel_Circular_Pitch As New TextBoxKC
        colControlsBevel.Add(txtBevel_Circular_Pitch)

        With txtBevel_Circular_Pitch
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = LeftLabels
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "Circular_Pitch"
        End With

        columnY += columnSpacingY
        ' This gap closes the pitch group. The next group, spiral angle, hand of spiral, pressure
        ' angle and generating diameter, is four rows with no gaps between them.
        columnY += 5

        Dim labFixed6 As New LabelKC
        colControlsBevel.Add(labFixed6)
        labFixed6.Text = objOptions.Language.Spiral_Angle.ToString & ":"
        labFixed6.PropertyName = "Spiral_Angle"
        labFixed6.Top = columnY + 3
        labFixed6.Left = LeftLabels - LabelIndent
        Dim txtBevel_Spiral_Angle As New TextBoxKC
        colControlsBevel.Add(txtBevel_Spiral_Angle)

        With txtBevel_Spiral_Angle
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = LeftLabels
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "Spiral_Angle"
        End With

        columnY += columnSpacingY
        Dim labFixed7 As New LabelKC
        colControlsBevel.Add(labFixed7)
        labFixed7.Text = objOptions.Language.Hand_of_Spiral_Pinion.ToString & ":"
        labFixed7.PropertyName = "Hand_of_Spiral_Pinion"
        labFixed7.Top = columnY + 3
        labFixed7.Left = LeftLabels - LabelIndent
        Dim cbBevel_Mounting_Spiral As New ComboBoxKC
        colControlsBevel.Add(cbBevel_Mounting_Spiral)
        With cbBevel_Mounting_Spiral
            .Left = LeftLabels
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Items.Clear()

            ' The enum values fill the list in the same way as the type list above.
            For Each enumItm In [Enum].GetValues(GetType(Bevel.SpiralDirection))
                .Items.Add(enumItm)
            Next
            .Components.Add(objBevel01)
            .Components.Add(objBevel02)
            ' Flagged Pinion even though both bevel objects are attached, unlike the shared rows
            ' around it.
            .ForPinionGearBoth = PinionGearBoth.Pinion
            ' The field binds to Spiral_Direction, while its label carries Hand_of_Spiral_Pinion.
            .PropertyName = "Spiral_Direction"
            .FontStyle = FontStyle.Regular
        End With
        columnY += columnSpacingY
        Dim labFixed9 As New LabelKC
        colControlsBevel.Add(labFixed9)
        labFixed9.Text = objOptions.Language.Pressure_Angle.ToString & ":"
        labFixed9.PropertyName = "Pressure_Angle"
        labFixed9.Top = columnY + 3
        labFixed9.Left = LeftLabels - LabelIndent
        Dim txtBevel_Pressure_Angle As New TextBoxKC
        colControlsBevel.Add(txtBevel_Pressure_Angle)

        With txtBevel_Pressure_Angle
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = LeftLabels
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "Pressure_Angle"
        End With

        columnY += columnSpacingY
        Dim labFixed8 As New LabelKC
        colControlsBevel.Add(labFixed8)
        labFixed8.Text = objOptions.Language.Generating_Diameter.ToString & ":"
        labFixed8.PropertyName = "Generating_Diameter"
        labFixed8.Top = columnY + 3
        labFixed8.Left = LeftLabels - LabelIndent
        Dim txtSpiral_Tooth_Generating_Diameter As New TextBoxKC
        colControlsBevel.Add(txtSpiral_Tooth_Generating_Diameter)
        With txtSpiral_Tooth_Generating_Diameter
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = LeftLabels
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Both
            ' The field binds to Spiral_Tooth_Generating_Diameter, while its label carries the
            ' shorter Generating_Diameter.
            .PropertyName = "Spiral_Tooth_Generating_Diameter"
        End With
        columnY += columnSpacingY
        ' This gap closes the spiral group. Three editable coefficient rows follow, addendum,
        ' clearance and fillet, each shared by both bevel objects.
        columnY += 5

        Dim labFixed10 As New LabelKC
        colControlsBevel.Add(labFixed10)
        labFixed10.Text = objOptions.Language.Coefficient_Addendum.ToString & ":"
        labFixed10.PropertyName = "Coefficient_Addendum"
        labFixed10.Top = columnY + 3
        labFixed10.Left = LeftLabels - LabelIndent
        Dim txtBevel_Coefficient_Addendum As New TextBoxKC
        colControlsBevel.Add(txtBevel_Coefficient_Addendum)

        With txtBevel_Coefficient_Addendum
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = LeftLabels
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "Coefficient_Addendum"
        End With
        columnY += columnSpacingY
        Dim labFixed11 As New LabelKC
        colControlsBevel.Add(labFixed11)
        labFixed11.Text = objOptions.Language.Coefficient_Clearance.ToString & ":"
        labFixed11.PropertyName = "Coefficient_Clearance"
        labFixed11.Top = columnY + 3
        labFixed11.Left = LeftLabels - LabelIndent
        Dim txtBevel_Coefficient_Clearance As New TextBoxKC
        colControlsBevel.Add(txtBevel_Coefficient_Clearance)
        With txtBevel_Coefficient_Clearance
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = LeftLabels
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "Coefficient_Clearance"
        End With
        columnY += columnSpacingY
        Dim labFixed12 As New LabelKC
        colControlsBevel.Add(labFixed12)
        labFixed12.Text = objOptions.Language.Coefficient_Fillet.ToString & ":"
        labFixed12.PropertyName = "Coefficient_Fillet"
        labFixed12.Top = columnY + 3
        labFixed12.Left = LeftLabels - LabelIndent
        Dim txtBevel_Coefficient_Fillet As New TextBoxKC
        colControlsBevel.Add(txtBevel_Coefficient_Fillet)
        With txtBevel_Coefficient_Fillet
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = LeftLabels
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "Coefficient_Fillet"
        End With
        columnY += columnSpacingY
        ' This gap opens the read-only group: whole depth, fillet radius and K factor. After it
        ' come the units and gear ratio, each set off by its own gap.
        columnY += 5
        ' From here on, the field is created before its label. Both use the current columnY, so
        ' the row advance must stay after the label.
        Dim txtBevel_Whole_Depth As New TextBoxKC
        colControlsBevel.Add(txtBevel_Whole_Depth)
        With txtBevel_Whole_Depth
            ' Read-only result attached only to objBevel01 and flagged Pinion. The left column
            ' shows the pinion's value alone, and the same holds for fillet radius and K factor
            ' below.
            .IsReadOnly = True
            .Text = ""
            .Left = LeftLabels
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Whole_Depth"
            ' TabIndex 3 is also the value every pinion field on the right uses. These three
            ' read-only results therefore share a tab value with the pinion column.
            .TabIndex = 3
        End With
        Dim labFixed13 As New LabelKC
        colControlsBevel.Add(labFixed13)
        labFixed13.Text = objOptions.Language.Whole_Depth.ToString & ":"
        labFixed13.PropertyName = "Whole_Depth"
        labFixed13.Top = columnY + 3
        labFixed13.Left = LeftLabels - LabelIndent
        columnY += columnSpacingY
        Dim txtBevel_Fillet_Radius As New TextBoxKC
        colControlsBevel.Add(txtBevel_Fillet_Radius)
        With txtBevel_Fillet_Radius
            .IsReadOnly = True
            .Text = ""
            .Left = LeftLabels
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Fillet_Radius"
            .TabIndex = 3
        End With
        Dim labFixed14 As New LabelKC
        colControlsBevel.Add(labFixed14)
        labFixed14.Text = objOptions.Language.Fillet_Radius.ToString & ":"
        labFixed14.PropertyName = "Fillet_Radius"
        labFixed14.Top = columnY + 3
        labFixed14.Left = LeftLabels - LabelIndent
        columnY += columnSpacingY
        Dim txtBevel_K_Factor As New TextBoxKC
        colControlsBevel.Add(txtBevel_K_Factor)
        With txtBevel_K_Factor
            .IsReadOnly = True
            .Text = ""
            .Left = LeftLabels
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "K_Factor"
            .TabIndex = 3
        End With
        Dim labFixed15 As New LabelKC
        colControlsBevel.Add(labFixed15)
        labFixed15.Text = objOptions.Language.K_Factor.ToString & ":"
        labFixed15.PropertyName = "K_Factor"
        labFixed15.Top = columnY + 3
        labFixed15.Left = LeftLabels - LabelIndent
        columnY += columnSpacingY
        ' This gap separates the results from the units row. Units is a shared, editable selection
        ' attached to both bevel objects.
        columnY += 5
        Dim labFixed16 As New LabelKC
        colControlsBevel.Add(labFixed16)
        labFixed16.Text = objOptions.Language.Units.ToString & ":"
        labFixed16.PropertyName = "Units"
        labFixed16.Top = columnY + 3
        labFixed16.Left = LeftLabels - LabelIndent
        Dim cbBevel_Units As New ComboBoxKC
        colControlsBevel.Add(cbBevel_Units)
        With cbBevel_Units
            .Left = LeftLabels
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Items.Clear()
            ' The unit choices come from ciUnits, not from a Bevel enum.
            For Each enumItm In [Enum].GetValues(GetType(ciUnits))
                .Items.Add(enumItm)
            Next
            .Components.Add(objBevel01)
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "Units"
            .FontStyle = FontStyle.Regular
        End With
        columnY += columnSpacingY
        ' A last gap before the gear ratio row. That row closes the left column and mixes a
        ' read-only field with a side button.
        columnY += 5
        Dim labFixed17 As New LabelKC
        colControlsBevel.Add(labFixed17)
        labFixed17.Text = objOptions.Language.Gear_Ratio.ToString & ":"
        labFixed17.PropertyName = "Gear_Ratio"
        labFixed17.Top = columnY + 3
        labFixed17.Left = LeftLabels - LabelIndent

        ' Gear ratio is the eighteenth row of the left column, after eight group gaps. With a
        ' columnSpacingY of 25, its Top is 45 + 17 × 25 + 8 × 5 = 510.
        Dim txtBevel_Gear_Ratio As New TextBoxKC
        colControlsBevel.Add(txtBevel_Gear_Ratio)
        With txtBevel_Gear_Ratio
            ' The ratio cannot be typed here. The side button built next sits on the same row and
            ' carries the same objAPBevel02 and the same Gear_Ratio name.
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = LeftLabels
            .Width = defaultWidth
            .Height = defaultHeight
            ' Attached to objAPBevel02 rather than to a bevel object, and it carries no
            ' pinion/gear flag.
            .Components.Add(objAPBevel02)
            .PropertyName = "Gear_Ratio"
        End With
        Dim sbBevelEditMesh As New SideButtonKC
        colControlsBevel.Add(sbBevelEditMesh)
        With sbBevelEditMesh
            .Width = sideButtonWidth
            ' Left is computed from the button's own Width, so Width must be assigned first in
            ' this block. The button ends exactly where the ratio field begins.
            .Left = LeftLabels - .Width
            .Top = columnY
            .Height = defaultHeight
            ' The button attaches the same objAPBevel02 as the ratio field and, like that field,
            ' is given no pinion/gear flag.
            .Components.Add(objAPBevel02)
            .UniqueName = "BevelGearRatio"
            ' This is the only side button in this method that also carries a PropertyName. The
            ' tolerance and crowning buttons set only a UniqueName.
            .PropertyName = "Gear_Ratio"
            .ArrowInCenter = True
            ' As with the tolerance button, the mouse-over text is a fixed English string and does
            ' not come from objOptions.Language.
            .MouseOverText = "Hunting Mesh"
        End With

        columnY += columnSpacingY
        ' Pinion fields start at 450, and gear fields start one columnSpacingX further right.
        Dim pinionRightX As Short = 450
        ' With a columnSpacingX of 100 the gear fields start at 550. With a defaultWidth of 80,
        ' the pinion field ends at 530, which leaves a 20-wide gap between the two columns.
        Dim gearRightX As Short = pinionRightX + columnSpacingX
        ' Restarting columnY at 30 puts the pinion/gear rows beside the left column instead of
        ' below it. With LabelIndent now 120, row labels start at 450 - 120 = 330. Any left-column
        ' label added after this point would pick up the narrower indent.
        columnY = 30
        LabelIndent = 120
        Dim labFixedPINION As New LabelKC
        colControlsBevel.Add(labFixedPINION)
        labFixedPINION.Text = objOptions.Language.PINION.ToString
        labFixedPINION.PropertyName = "PINION"
        ' Centred text anchored at the field's midpoint places the heading over its column. With a
        ' defaultWidth of 80, that is 490 for the pinion and gearRightX + 40 for the gear.
        labFixedPINION.Left = pinionRightX + defaultWidth / 2
        labFixedPINION.Text_Alignment = TextAlignment.Center
        ' The headings take columnY directly, with no +3 offset. They are the only row here with
        ' no field beside them to line up with.
        labFixedPINION.Top = columnY
        ' At size 14 the headings stand out from the row labels, which keep whatever font size
        ' LabelKC uses by default.
        labFixedPINION.FontSize = 14

        Dim labFixedGEAR As New LabelKC
        colControlsBevel.Add(labFixedGEAR)
        labFixedGEAR.Text = objOptions.Language.GEAR.ToString
        labFixedGEAR.PropertyName = "GEAR"
        labFixedGEAR.Left = gearRightX + defaultWidth / 2
        labFixedGEAR.Text_Alignment = TextAlignment.Center
        labFixedGEAR.Top = columnY
        labFixedGEAR.FontSize = 14

        ' The headings get an extra 5 below them before the first row.
        columnY += columnSpacingY + 5
        ' The first pinion/gear row sits at 30 + columnSpacingY + 5. With a columnSpacingY of 25
        ' that is 60, and each later row adds 25, since the right-hand block has no further gaps.
        Dim txtBevel_Number_of_Teeth As New NumericUpDownBoxKC
        colControlsBevel.Add(txtBevel_Number_of_Teeth)
        With txtBevel_Number_of_Teeth
            .IsReadOnly = False
            ' Both tooth counts start at 20.
            .intValue = 20
            .Left = pinionRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            ' The tooth-count boxes are NumericUpDownBoxKC controls set through intValue rather
            ' than Text, and they bind to intNumberOfTeeth rather than to a display name like the
            ' text fields.
            .PropertyName = "intNumberOfTeeth"
            ' In the right-hand columns, pinion fields use TabIndex 3 and gear fields use TabIndex
            ' 4 throughout.
            .TabIndex = 3
        End With
        ' Each right-hand row has one label, placed left of the pinion field. The gear field on
        ' the same row shares it.
        Dim labFixed18 As New LabelKC
        colControlsBevel.Add(labFixed18)
        labFixed18.Text = objOptions.Language.Number_of_Teeth.ToString & ":"
        labFixed18.PropertyName = "Number_of_Teeth"
        labFixed18.Left = pinionRightX - LabelIndent
        labFixed18.Top = columnY + 3

        Dim txtBevel_Number_of_Teethg As New NumericUpDownBoxKC
        colControlsBevel.Add(txtBevel_Number_of_Teethg)
        With txtBevel_Number_of_Teethg
            .IsReadOnly = False
            .intValue = 20
            .Left = gearRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            ' The gear box mirrors the pinion box: one object attached, objBevel02, and the Gear
            ' flag to match it. The same row position comes from the shared columnY.
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "intNumberOfTeeth"
            .TabIndex = 4
        End With
        columnY += columnSpacingY

        ' Pitch diameter is editable on both sides, while the outside diameter below is read-only.
        Dim txtBevel_Diameter_Pitchp As New TextBoxKC
        colControlsBevel.Add(txtBevel_Diameter_Pitchp)
        With txtBevel_Diameter_Pitchp
            .IsReadOnly = False
            .Text = ""
            .Left = pinionRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Diameter_Pitch"
            .TabIndex = 3
        End With
        Dim labFixed19 As New LabelKC
        colControlsBevel.Add(labFixed19)
        labFixed19.Text = objOptions.Language.Pitch_Diameter.ToString & ":"
        labFixed19.PropertyName = "Pitch_Diameter"
        labFixed19.Top = columnY + 3
        labFixed19.Left = pinionRightX - LabelIndent

        Dim txtBevel_Diameter_Pitchg As New TextBoxKC
        colControlsBevel.Add(txtBevel_Diameter_Pitchg)
        With txtBevel_Diameter_Pitchg
            .IsReadOnly = False
            .Text = ""
            .Left = gearRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Diameter_Pitch"
            .TabIndex = 4
        End With
        ' Outside diameter follows on the next row and is read-only for both members, like the
        ' addendum and dedendum rows after it.
        columnY += columnSpacingY

        Dim txtBevel_Diameter_Outsidep As New TextBoxKC
        colControlsBevel.Add(txtBevel_Diameter_Outsidep)
        With txtBevel_Diameter_Outsidep
            .IsReadOnly = True
            .Text = ""
            .Left = pinionRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Diameter_Outside"
            .TabIndex = 3
        End With
        Dim labFixed20 As New LabelKC
        colControlsBevel.Add(labFixed20)
        labFixed20.Text = objOptions.Language.Outside_Diameter.ToString & ":"
        labFixed20.PropertyName = "Outside_Diameter"
        labFixed20.Top = columnY + 3
        labFixed20.Left = pinionRightX - LabelIndent

        Dim txtBevel_Diameter_Outsideg As New TextBoxKC
        colControlsBevel.Add(txtBevel_Diameter_Outsideg)
        With txtBevel_Diameter_Outsideg
            .IsReadOnly = True
            .Text = ""
            .Left = gearRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Diameter_Outside"
            .TabIndex = 4
        End With
        columnY += columnSpacingY

        ' txtBevelAddendump is not created in this method; the existing instance is added, so it
        ' must already be assigned when this runs. The same applies to the other fields below that
        ' have no Dim: the gear addendum, both dedendums, both pitch angles and both face angles.
        colControlsBevel.Add(txtBevelAddendump)
        With txtBevelAddendump
            .IsReadOnly = True
            .Text = ""
            .Left = pinionRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Addendum"
            .TabIndex = 3
        End With

        Dim labFixed22 As New LabelKC
        colControlsBevel.Add(labFixed22)
        labFixed22.Text = objOptions.Language.Addendum.ToString & ":"
        labFixed22.PropertyName = "Addendum"
        labFixed22.Top = columnY + 3
        labFixed22.Left = pinionRightX - LabelIndent
        ' The gear field is added after the label, unlike the pinion field, which comes before it.
        colControlsBevel.Add(txtBevelAddendumg)

        With txtBevelAddendumg
            .IsReadOnly = True
            .Text = ""
            .Left = gearRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Addendum"
            .TabIndex = 4
        End With
        columnY += columnSpacingY

        ' Dedendum uses the same layout as addendum: the shared pinion instance, then the label,
        ' then the shared gear instance, all on one row.
        colControlsBevel.Add(txtBevelDedendump)
        With txtBevelDedendump
            .IsReadOnly = True
            .Text = ""
            .Left = pinionRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Dedendum"
            .TabIndex = 3
        End With

        Dim labFixed23 As New LabelKC
        colControlsBevel.Add(labFixed23)
        labFixed23.Text = objOptions.Language.Dedendum.ToString & ":"
        labFixed23.PropertyName = "Dedendum"
        labFixed23.Top = columnY + 3
        labFixed23.Left = pinionRightX - LabelIndent
        colControlsBevel.Add(txtBevelDedendumg)

        With txtBevelDedendumg
            .IsReadOnly = True
            .Text = ""
            .Left = gearRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Dedendum"
            .TabIndex = 4
        End With
        columnY += columnSpacingY
        ' Editable per member, unlike the read-only addendum and dedendum rows above it.
        Dim txtBevel_Addendum_Modificationp As New TextBoxKC
        colControlsBevel.Add(txtBevel_Addendum_Modificationp)

        With txtBevel_Addendum_Modificationp
            .IsReadOnly = False
            .Text = ""
            .Left = pinionRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            ' The field binds to Coefficient_Addendum_Modification, while its label carries the
            ' shorter Add_Mod_Coef.
            .PropertyName = "Coefficient_Addendum_Modification"
            .TabIndex = 3
        End With
        Dim labFixed28 As New LabelKC
        colControlsBevel.Add(labFixed28)
        labFixed28.Text = objOptions.Language.Add_Mod_Coef.ToString & ":"
        labFixed28.PropertyName = "Add_Mod_Coef"
        labFixed28.Top = columnY + 3
        labFixed28.Left = pinionRightX - LabelIndent
        Dim txtBevel_Addendum_Modificationg As New TextBoxKC
        colControlsBevel.Add(txtBevel_Addendum_Modificationg)

        With txtBevel_Addendum_Modificationg
            .IsReadOnly = False
            .Text = ""
            .Left = gearRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Coefficient_Addendum_Modification"
            .TabIndex = 4
        End With
        columnY += columnSpacingY

        ' This is not txtBevelAddendump from above. This local field is editable and binds to
        ' Addendum_Modification, while the shared instance shows Addendum and is read-only.
        Dim txtBevel_Addendump As New TextBoxKC
        colControlsBevel.Add(txtBevel_Addendump)

        With txtBevel_Addendump
            .IsReadOnly = False
            .Text = ""
            .Left = pinionRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Addendum_Modification"
            .TabIndex = 3
        End With
        Dim labFixed29 As New LabelKC
        colControlsBevel.Add(labFixed29)
        labFixed29.Text = objOptions.Language.Addendum_Mod.ToString & ":"
        labFixed29.PropertyName = "Addendum_Mod"
        labFixed29.Top = columnY + 3
        labFixed29.Left = pinionRightX - LabelIndent
        Dim txtBevel_Addendumg As New TextBoxKC
        colControlsBevel.Add(txtBevel_Addendumg)

        With txtBevel_Addendumg
            .IsReadOnly = False
            .Text = ""
            .Left = gearRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Addendum_Modification"
            .TabIndex = 4
        End With

        columnY += columnSpacingY
        ' Backlash is entered separately for pinion and gear.
        Dim txtBevel_Backlashp As New TextBoxKC
        colControlsBevel.Add(txtBevel_Backlashp)
        With txtBevel_Backlashp
            .IsReadOnly = False
            .Text = ""
            .Left = pinionRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Backlash"
            .TabIndex = 3
        End With
        Dim labFixed30 As New LabelKC
        colControlsBevel.Add(labFixed30)
        labFixed30.Text = objOptions.Language.Backlash.ToString & ":"
        labFixed30.PropertyName = "Backlash"
        labFixed30.Top = columnY + 3
        labFixed30.Left = pinionRightX - LabelIndent
        Dim txtBevel_Backlashg As New TextBoxKC
        colControlsBevel.Add(txtBevel_Backlashg)

        With txtBevel_Backlashg
            .IsReadOnly = False
            .Text = ""
            .Left = gearRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Backlash"
            .TabIndex = 4
        End With

        columnY += columnSpacingY
        ' Tooth thickness is a read-only result for each member.
        Dim txtBevel_Tooth_Thicknessp As New TextBoxKC
        colControlsBevel.Add(txtBevel_Tooth_Thicknessp)
        With txtBevel_Tooth_Thicknessp
            .IsReadOnly = True
            .Text = ""
            .Left = pinionRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Tooth_Thickness"
            .TabIndex = 3
        End With
        Dim labFixed31 As New LabelKC
        colControlsBevel.Add(labFixed31)
        labFixed31.Text = objOptions.Language.Tooth_Thickness.ToString & ":"
        labFixed31.PropertyName = "Tooth_Thickness"
        labFixed31.Top = columnY + 3
        labFixed31.Left = pinionRightX - LabelIndent
        Dim txtBevel_Tooth_Thicknessg As New TextBoxKC
        colControlsBevel.Add(txtBevel_Tooth_Thicknessg)

        With txtBevel_Tooth_Thicknessg
            .IsReadOnly = True
            .Text = ""
            .Left = gearRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Tooth_Thickness"
            .TabIndex = 4
        End With
        ' Pitch angles are read-only for each member. Their sum on the row that follows is the
        ' only editable angle in this block.
        columnY += columnSpacingY
        colControlsBevel.Add(txtBevelPitchAnglep)
        With txtBevelPitchAnglep
            .IsReadOnly = True
            .Text = ""
            .Left = pinionRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Angle_Pitch"
            .TabIndex = 3
        End With
        Dim labFixed32 As New LabelKC
        colControlsBevel.Add(labFixed32)
        labFixed32.Text = objOptions.Language.Pitch_Angle.ToString & ":"
        labFixed32.PropertyName = "Pitch_Angle"
        labFixed32.Top = columnY + 3
        labFixed32.Left = pinionRightX - LabelIndent
        colControlsBevel.Add(txtBevelPitchAngleg)

        With txtBevelPitchAngleg
            .IsReadOnly = True
            .Text = ""
            .Left = gearRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Angle_Pitch"
            .TabIndex = 4
        End With

        columnY += columnSpacingY
        ' This single field spans the pair: pinionRightX + columnSpacingX / 2 puts it halfway
        ' between the pinion and gear columns. With a columnSpacingX of 100, it starts at 500,
        ' midway between 450 and 550. It is editable and attached to objAPBevel02, not to either
        ' bevel object.
        Dim txtBevel_Sum_Of_Pitch_Angles As New TextBoxKC
        colControlsBevel.Add(txtBevel_Sum_Of_Pitch_Angles)
        With txtBevel_Sum_Of_Pitch_Angles
            .IsReadOnly = False
            .Text = ""
            .Left = pinionRightX + columnSpacingX / 2
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objAPBevel02)
            .PropertyName = "Sum_of_Pitch_Angles"
            ' This field shares TabIndex 3 with the pinion fields. It has no gear partner, because
            ' the one field covers the pair.
            .TabIndex = 3
        End With
        ' The label uses the same right-hand indent as the paired rows, although the field sits
        ' further right.
        Dim labFixed37 As New LabelKC
        colControlsBevel.Add(labFixed37)
        labFixed37.Text = objOptions.Language.Pitch_Angles_Sum.ToString & ":"
        labFixed37.PropertyName = "Pitch_Angles_Sum"
        labFixed37.Top = columnY + 3
        labFixed37.Left = pinionRightX - LabelIndent
        columnY += columnSpacingY
        ' Face angles use shared instances, like the pitch angles, and are read-only on both
        ' sides.
        colControlsBevel.Add(txtBevelFaceAnglep)
        With txtBevelFaceAnglep
            .IsReadOnly = True
            .Text = ""
            .Left = pinionRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Angle_Face"
            .TabIndex = 3
        End With
        Dim labFixed33 As New LabelKC
        colControlsBevel.Add(labFixed33)
        labFixed33.Text = objOptions.Language.Face_Angle.ToString & ":"
        labFixed33.PropertyName = "Face_Angle"
        labFixed33.Top = columnY + 3
        labFixed33.Left = pinionRightX - LabelIndent
        colControlsBevel.Add(txtBevelFaceAngleg)
        With txtBevelFaceAngleg
            .IsReadOnly = True
            .Text = ""
            .Left = gearRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Angle_Face"
            .TabIndex = 4
        End With
        columnY += columnSpacingY

        ' The root angle fields are created in this method, unlike the face angle ones just above.
        ' Both sides are read-only.
        Dim txtBevel_Root_Anglep As New TextBoxKC
        colControlsBevel.Add(txtBevel_Root_Anglep)

        With txtBevel_Root_Anglep
            .IsReadOnly = True
            .Text = ""
            .Left = pinionRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Angle_Root"
            .TabIndex = 3
        End With
        Dim labFixed36 As New LabelKC
        colControlsBevel.Add(labFixed36)
        labFixed36.Text = objOptions.Language.Root_Angle.ToString & ":"
        labFixed36.PropertyName = "Root_Angle"
        labFixed36.Top = columnY + 3
        labFixed36.Left = pinionRightX - LabelIndent

        Dim txtBevel_Root_Angleg As New TextBoxKC
        colControlsBevel.Add(txtBevel_Root_Angleg)
        With txtBevel_Root_Angleg
            .IsReadOnly = True
            .Text = ""
            .Left = gearRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Angle_Root"
            .TabIndex = 4
        End With
        columnY += columnSpacingY
        ' Face width is editable for each member separately. The crowning side button built after
        ' the gear field belongs to this row.
        Dim txtBevel_Face_Width As New TextBoxKC
        colControlsBevel.Add(txtBevel_Face_Width)
        With txtBevel_Face_Width
            .IsReadOnly = False
            .Text = ""
            .Left = pinionRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Face_Width"
            .TabIndex = 3
        End With

        Dim labFixed38 As New LabelKC
        colControlsBevel.Add(labFixed38)
        labFixed38.Text = objOptions.Language.Face_Width.ToString & ":"
        labFixed38.PropertyName = "Face_Width"
        labFixed38.Top = columnY + 3
        labFixed38.Left = pinionRightX - LabelIndent
        Dim txtBevel_Face_Widthg As New TextBoxKC
        colControlsBevel.Add(txtBevel_Face_Widthg)

        With txtBevel_Face_Widthg
            .IsReadOnly = False
            .Text = ""
            .Left = gearRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Face_Width"
            .TabIndex = 4
        End With

        Dim sbBevelCrowning As New SideButtonKC
        colControlsBevel.Add(sbBevelCrowning)

        With sbBevelCrowning
            .Width = sideButtonWidth
            ' Left is computed from the button's own Width, so Width is assigned first. The button
            ' sits just left of the pinion face-width field, and only objBevel01 is attached.
            .Left = pinionRightX - .Width
            ' Top is taken before columnY advances, so the button lines up with the face-width row
            ' even though it is created after both of that row's fields.
            .Top = columnY
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .UniqueName = "BevelFaceWidth"
            .ArrowInCenter = True
            ' The crowning text is fixed English, like the other side-button tooltips in this
            ' method.
            .MouseOverText = "Crowning"
        End With

        columnY += columnSpacingY

        ' Web thickness and mounting distance, on the next two rows, are editable for each member.
        Dim txtBevel_Web_Thicknessp As New TextBoxKC
        colControlsBevel.Add(txtBevel_Web_Thicknessp)

        With txtBevel_Web_Thicknessp
            .IsReadOnly = False
            .Text = ""
            .Left = pinionRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Web_Thickness"
            .TabIndex = 3
        End With
        Dim labFixed48 As New LabelKC
        colControlsBevel.Add(labFixed48)
        labFixed48.Text = objOptions.Language.Web_Thickness.ToString & ":"
        labFixed48.PropertyName = "Web_Thickness"
        labFixed48.Top = columnY + 3
        labFixed48.Left = pinionRightX - LabelIndent
        Dim txtBevel_Web_Thicknessg As New TextBoxKC
        colControlsBevel.Add(txtBevel_Web_Thicknessg)
        With txtBevel_Web_Thicknessg
            .IsReadOnly = False
            .Text = ""
            .Left = gearRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Web_Thickness"
            .TabIndex = 4
        End With
        columnY += columnSpacingY
        Dim txtBevel_Mounting_Distancep As New TextBoxKC
        colControlsBevel.Add(txtBevel_Mounting_Distancep)
        With txtBevel_Mounting_Distancep
            .IsReadOnly = False
            .Text = ""
            .Left = pinionRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Mounting_Distance"
            .TabIndex = 3
        End With
        Dim labFixed49 As New LabelKC
        colControlsBevel.Add(labFixed49)
        labFixed49.Text = objOptions.Language.Mounting_Distance.ToString & ":"
        labFixed49.PropertyName = "Mounting_Distance"
        labFixed49.Top = columnY + 3
        labFixed49.Left = pinionRightX - LabelIndent
        Dim txtBevel_Mounting_Distanceg As New TextBoxKC
        colControlsBevel.Add(txtBevel_Mounting_Distanceg)

        With txtBevel_Mounting_Distanceg
            .IsReadOnly = False
            .Text = ""
            .Left = gearRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Mounting_Distance"
            .TabIndex = 4
        End With
        columnY += columnSpacingY

        ' Crown to back is editable for both members. Face to back and crown to apex below are
        ' read-only.
        Dim txtBevel_Crown_To_Backp As New TextBoxKC
        colControlsBevel.Add(txtBevel_Crown_To_Backp)
        With txtBevel_Crown_To_Backp
            .IsReadOnly = False
            .Text = ""
            .Left = pinionRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Crown_To_Back"
            .TabIndex = 3
        End With
        Dim labFixed50 As New LabelKC
        colControlsBevel.Add(labFixed50)
        labFixed50.Text = objOptions.Language.Crown_to_Back.ToString & ":"
        labFixed50.PropertyName = "Crown_to_Back"
        labFixed50.Top = columnY + 3
        labFixed50.Left = pinionRightX - LabelIndent
        Dim txtBevel_Crown_To_Backg As New TextBoxKC
        colControlsBevel.Add(txtBevel_Crown_To_Backg)
        With txtBevel_Crown_To_Backg
            .IsReadOnly = False
            .Text = ""
            .Left = gearRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Crown_To_Back"
            .TabIndex = 4
        End With

        columnY += columnSpacingY
        Dim txtBevel_Face_to_Backp As New TextBoxKC
        colControlsBevel.Add(txtBevel_Face_to_Backp)
        With txtBevel_Face_to_Backp
            .IsReadOnly = True
            .Text = ""
            .Left = pinionRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Face_to_Back"
            .TabIndex = 3
        End With
        Dim labFixed51 As New LabelKC
        colControlsBevel.Add(labFixed51)
        labFixed51.Text = objOptions.Language.Face_to_Back.ToString & ":"
        labFixed51.PropertyName = "Face_to_Back"
        labFixed51.Top = columnY + 3
        labFixed51.Left = pinionRightX - LabelIndent
        Dim txtBevel_Face_to_Backg As New TextBoxKC
        colControlsBevel.Add(txtBevel_Face_to_Backg)
        With txtBevel_Face_to_Backg
            .IsReadOnly = True
            .Text = ""
            .Left = gearRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Face_to_Back"
            .TabIndex = 4
        End With
        columnY += columnSpacingY
        ' With a columnSpacingY of 25, this row's Top is 510, the same height as the gear ratio
        ' row at the foot of the left column.
        Dim txtBevel_Crown_To_Apexp As New TextBoxKC
        colControlsBevel.Add(txtBevel_Crown_To_Apexp)
        With txtBevel_Crown_To_Apexp
            .IsReadOnly = True
            .Text = ""
            .Left = pinionRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Crown_To_Apex"
            .TabIndex = 3
        End With
        Dim labFixed52 As New LabelKC
        colControlsBevel.Add(labFixed52)
        labFixed52.Text = objOptions.Language.Crown_to_Apex.ToString & ":"
        labFixed52.PropertyName = "Crown_to_Apex"
        labFixed52.Top = columnY + 3
        labFixed52.Left = pinionRightX - LabelIndent
        Dim txtBevel_Crown_To_Apexg As New TextBoxKC
        colControlsBevel.Add(txtBevel_Crown_To_Apexg)
        With txtBevel_Crown_To_Apexg
            .IsReadOnly = True
            .Text = ""
            .Left = gearRightX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Crown_To_Apex"
            .TabIndex = 4
        End With
        columnY += columnSpacingY
        Dim labFixed53 As New LabelKC
        colControlsBevel.Add(labFixed53)
        ' The visibility row uses checkboxes instead of text fields and shares the usual
        ' right-hand label position.
        labFixed53.Text = objOptions.Language.Visible.ToString & ":"
        labFixed53.PropertyName = "Visible"
        labFixed53.Top = columnY + 3
        labFixed53.Left = pinionRightX - LabelIndent
        Dim chkVisibleStartp As New CheckBoxKC
        colControlsBevel.Add(chkVisibleStartp)
        With chkVisibleStartp
            ' The 12-pixel box is centred on its column. With a defaultWidth of 80, 450 + 40 - 6 =
            ' 484, so it spans 484 to 496 around the midpoint 490. The 2-pixel drop lines it up
            ' with the label text.
            .Left = pinionRightX + (defaultWidth / 2) - 6
            .Top = columnY + 2
            .Text = ""
            .Width = 12
            .Height = 12
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            ' Unlike the paired rows above, which give both sides the same PropertyName, the two
            ' visibility boxes use different names: VisibleBevelp and VisibleBevelg.
            .PropertyName = "VisibleBevelp"
            ' Both visibility boxes start checked.
            .Checked = True
        End With
        Dim chkVisibleEndp As New CheckBoxKC
        colControlsBevel.Add(chkVisibleEndp)
        With chkVisibleEndp
            ' With a gearRightX of 550 and a defaultWidth of 80, the box starts at 550 + 40 - 6 =
            ' 584, centred on 590 under the GEAR heading.
            .Left = gearRightX + (defaultWidth / 2) - 6
            .Top = columnY + 2
            .Text = ""
            .Width = 12
            .Height = 12
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "VisibleBevelg"
            .Checked = True
        End With
        ' columnY is left one row below the visibility checkboxes when this method returns. Code
        ' that reads the shared value afterwards starts from there.
        columnY += columnSpacingY
        ' The tall, narrow side buttons on the right edge are each 14 wide and 70 high. They are
        ' placed 18 in from Form1.Width and stacked downward from 24.
        Dim sideButtonLeft As Short = 18
        Dim sideButtonHeight As Short = 70
        Dim sideButtonWidth2 As Short = 14
        Dim sbstartY As Short = 24
        ' btnCADbevel, btnHubBevel and btnInspectBevel are existing instances, not created here.
        ' They attach to objFormControls rather than to a bevel object.
        colControlsBevel.Add(btnCADbevel)
        With btnCADbevel
            ' The position comes from Form1.Width as it is when this method runs.
            .Left = Form1.Width - sideButtonLeft
            .Top = sbstartY
            .Width = sideButtonWidth2
            .Height = sideButtonHeight
            ' The captions CAD, Hub and Inspect are fixed strings and do not come from
            ' objOptions.Language like the labels.
            .Text = "CAD"
            .Components.Add(objFormControls)
            .UniqueName = "BevelCAD"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            ' Vertical text lets the caption fit a 14-pixel-wide button.
            .Alignment = StringFormatFlags.DirectionVertical
        End With
        ' Each button starts where the previous one ends: CAD at 24, Hub at 94 and Inspect at 164,
        ' with no gap between them.
        sbstartY += sideButtonHeight
        colControlsBevel.Add(btnHubBevel)
        With btnHubBevel
            .Left = Form1.Width - sideButtonLeft
            .Top = sbstartY
            .Width = sideButtonWidth2
            .Height = sideButtonHeight
            .Text = "Hub"
            .Components.Add(objFormControls)
            .UniqueName = "BevelHub"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            .Alignment = StringFormatFlags.DirectionVertical
        End With
        sbstartY += sideButtonHeight
        colControlsBevel.Add(btnInspectBevel)
        With btnInspectBevel
            .Left = Form1.Width - sideButtonLeft
            .Top = sbstartY
            .Width = sideButtonWidth2
            .Height = sideButtonHeight
            .Text = "Inspect"
            .Components.Add(objFormControls)
            .UniqueName = "BevelInspect"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            .Alignment = StringFormatFlags.DirectionVertical
        End With
        ' After this step sbstartY is 24 + 3 × 70 = 234, the bottom edge of the Inspect button. A
        ' further button placed at sbstartY would sit directly below it.
        sbstartY += sideButtonHeight
    End Sub

End Module
