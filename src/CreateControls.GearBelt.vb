' Builds the control sets for the gear-belt screen: a main panel with belt inputs and read-only
' calculated results, a CAD sub-panel with a tab strip and a create button, and an annotation
' sub-panel with a property grid and four action buttons. Each builder empties its collection,
' then creates or reconfigures controls and places them row by row by advancing the module-level
' cursor columnY. Input and result controls are tied to objGearBelt01 through Components.Add
' together with a PropertyName. Side and action buttons are tied to objFormControls and identified
' by UniqueName. The tab strip myGearBeltTabCAD goes into both the CAD and the annotation
' collections, so both sub-panels hold the one strip, and only the CAD builder refills its tabs.
Partial Module CreateControls

#Region "Belt"
    Public Sub CreateControlsGearBelt()
        ' The sub-panel builders run first; the layout below does not depend on where they leave
        ' columnY, because columnY is reset right after.
        CreateControlsGearBeltCAD()
        CreateControlsGearBeltHub()
        CreateControlsGearBeltAnnotate()

        ' Clearing before adding lets this method be called again without stacking duplicate
        ' controls in the collection.
        If colControlsGearBelt IsNot Nothing Then
            colControlsGearBelt.Clear()
        End If

        ' Left-column layout: labels start at intValueX - intLabelWidth = 210 - 160 = 50. Fields
        ' that share a row with their label start at x = 210. The wide combo boxes take their own
        ' row at x = 50, under their label.
        Dim intValueX As Short = 210
        ' The reset is needed because each builder above moves columnY to the bottom of its own
        ' panel.
        columnY = 60
        Dim intLabelWidth As Short = 160
        Dim objLabel As LabelKC

        Dim objComboBoxKC01 As ComboBoxKC

        objLabel = New LabelKC()
        colControlsGearBelt.Add(objLabel)
        objLabel.Text = objOptions.Language.Belt_Pitch.ToString() & ":"
        objLabel.PropertyName = "Belt_Pitch"
        objLabel.Top = columnY + 3
        objLabel.Left = intValueX - intLabelWidth

        ' The pitch selector is full width and sits on the row below its label, so the cursor
        ' advances before the selector is placed.
        columnY += columnSpacingY

        objComboBoxKC01 = New ComboBoxKC()
        colControlsGearBelt.Add(objComboBoxKC01)
        With objComboBoxKC01
            .Left = intValueX - intLabelWidth
            .Top = columnY
            .Width = defaultWidth * 3
            .Height = defaultHeight
            .Items.Clear()
            ' The items are the BeltPitch enum values themselves rather than text, listed in the
            ' order Enum.GetValues returns them, which is sorted by underlying value.
            For Each value In System.Enum.GetValues(GetType(BeltPitch))
                .Items.Add(value)
            Next
            ' Registering objGearBelt01 and setting PropertyName links this selector to the
            ' gear-belt object under the key Belt_Pitch; every input and result box below repeats
            ' this pair with its own key.
            .Components.Add(objGearBelt01)
            .PropertyName = "Belt_Pitch"
            .FontStyle = FontStyle.Regular
        End With

        ' Spacing rule in this column: after a full-width selector block the cursor moves one row
        ' plus 10 pixels; after a row where the field sits beside its label it moves one row plus
        ' 5.
        columnY += columnSpacingY
        columnY += 10

        Dim objNumericUpDownBoxKC02 As NumericUpDownBoxKC

        objLabel = New LabelKC()
        colControlsGearBelt.Add(objLabel)
        objLabel.Text = objOptions.Language.Number_of_Teeth.ToString() & ":"
        objLabel.PropertyName = "Number_of_Teeth"
        objLabel.Left = intValueX - intLabelWidth
        objLabel.Top = columnY + 3

        objNumericUpDownBoxKC02 = New NumericUpDownBoxKC()
        colControlsGearBelt.Add(objNumericUpDownBoxKC02)
        objNumericUpDownBoxKC02.IsReadOnly = False
        ' Starts at 20 teeth. IsReadOnly is False, so this is the one numeric field the user edits
        ' directly.
        objNumericUpDownBoxKC02.intValue = 20
        objNumericUpDownBoxKC02.Left = intValueX
        objNumericUpDownBoxKC02.Top = columnY
        objNumericUpDownBoxKC02.Width = defaultWidth
        objNumericUpDownBoxKC02.Height = defaultHeight
        With objNumericUpDownBoxKC02
            .Components.Add(objGearBelt01)
            .PropertyName = "Number_of_Teeth"
            .TabIndex = 3
        End With

        columnY += columnSpacingY
        columnY += 5

        objLabel = New LabelKC()
        colControlsGearBelt.Add(objLabel)
        objLabel.Text = objOptions.Language.Units.ToString() & ":"
        objLabel.PropertyName = "Units"
        objLabel.Top = columnY + 3
        objLabel.Left = intValueX - intLabelWidth

        Dim objComboBoxKC03 As ComboBoxKC

        ' Unlike the full-width selectors, the units box shares the row with its label at x = 210
        ' and has the default width.
        objComboBoxKC03 = New ComboBoxKC()
        colControlsGearBelt.Add(objComboBoxKC03)
        With objComboBoxKC03
            .Left = intValueX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Items.Clear()
            ' The units list is filled from the ciUnits enum in the same way as the pitch list.
            For Each ciUnit In System.Enum.GetValues(GetType(ciUnits))
                .Items.Add(ciUnit)
            Next
            .Components.Add(objGearBelt01)
            .PropertyName = "Units"
            .FontStyle = FontStyle.Regular
        End With

        columnY += columnSpacingY
        columnY += 5

        objLabel = New LabelKC()
        colControlsGearBelt.Add(objLabel)
        objLabel.Text = objOptions.Language.Belt_Width.ToString() & ":"
        objLabel.PropertyName = "Belt_Width"
        objLabel.Top = columnY + 3
        objLabel.Left = intValueX - intLabelWidth

        columnY += columnSpacingY

        Dim objComboBoxKC04 As ComboBoxKC

        objComboBoxKC04 = New ComboBoxKC()
        colControlsGearBelt.Add(objComboBoxKC04)
        objComboBoxKC04.Left = intValueX - intLabelWidth
        objComboBoxKC04.Top = columnY
        objComboBoxKC04.Width = defaultWidth * 3
        objComboBoxKC04.Height = defaultHeight

        ' Widths are fixed strings rather than enum members, so adding or changing a width means
        ' editing these three lines.
        With objComboBoxKC04
            .Items.Clear()
            .Items.Add("0.500in Belt Width")
            .Items.Add("0.750in Belt Width")
            .Items.Add("1.000in Belt Width")
            .Components.Add(objGearBelt01)
            .PropertyName = "Belt_Width"
            .FontStyle = FontStyle.Regular
        End With

        columnY += columnSpacingY
        columnY += 10

        Dim objComboBoxKC16 As ComboBoxKC

        objLabel = New LabelKC()
        colControlsGearBelt.Add(objLabel)
        objLabel.Text = objOptions.Language.Flange_Creation.ToString() & ":"
        objLabel.PropertyName = "Flange_Creation"
        objLabel.Top = columnY + 3
        objLabel.Left = intValueX - intLabelWidth

        columnY += columnSpacingY

        objComboBoxKC16 = New ComboBoxKC()
        colControlsGearBelt.Add(objComboBoxKC16)
        With objComboBoxKC16
            .Left = intValueX - intLabelWidth
            .Top = columnY
            .Width = defaultWidth * 3
            .Height = defaultHeight
            .Items.Clear()

            ' Flange options come from the FlangeCreation enum nested in GearBelt, listed in enum
            ' value order.
            For Each value In System.Enum.GetValues(GetType(GearBelt.FlangeCreation))
                .Items.Add(value)
            Next

            .Components.Add(objGearBelt01)
            .PropertyName = "Flange_Creation"
            .FontStyle = FontStyle.Regular
        End With

        columnY += columnSpacingY
        columnY += 10

        ' Right column of calculated results: boxes sit at x = 500 and labels at 500 - 120 = 380.
        ' columnY restarts at 80, so the first result row is 20 pixels below the first left-hand
        ' label at 60.
        Dim intValueX2 As Short = 500

        columnY = 80
        intLabelWidth = 120

        Dim objTextBoxKC401 As TextBoxKC

        objLabel = New LabelKC()
        colControlsGearBelt.Add(objLabel)
        objLabel.Text = objOptions.Language.Pitch_Diameter.ToString() & ":"
        objLabel.PropertyName = "Pitch_Diameter"
        objLabel.Left = intValueX2 - intLabelWidth
        objLabel.Top = columnY + 3

        objTextBoxKC401 = New TextBoxKC()
        colControlsGearBelt.Add(objTextBoxKC401)
        ' Result boxes are read-only and start empty; text starts as an empty string.
        objTextBoxKC401.IsReadOnly = True
        objTextBoxKC401.Text = ""
        objTextBoxKC401.Top = columnY
        objTextBoxKC401.Left = intValueX2
        objTextBoxKC401.Width = defaultWidth
        objTextBoxKC401.Height = defaultHeight
        With objTextBoxKC401
            .Components.Add(objGearBelt01)
            ' This box uses the key Diameter_Pitch while its label uses Pitch_Diameter, so any
            ' lookup by name must use the spelling of the control it wants.
            .PropertyName = "Diameter_Pitch"
            .TabIndex = 1
        End With

        ' Every result row advances one row plus 10 pixels, so the seven result boxes are evenly
        ' spaced down the column.
        columnY += columnSpacingY
        columnY += 10

        Dim objTextBoxKC402 As TextBoxKC

        objLabel = New LabelKC()
        colControlsGearBelt.Add(objLabel)
        objLabel.Text = objOptions.Language.Outside_Diameter.ToString() & ":"
        objLabel.PropertyName = "Outside_Diameter"
        objLabel.Left = intValueX2 - intLabelWidth
        objLabel.Top = columnY + 3

        objTextBoxKC402 = New TextBoxKC()
        colControlsGearBelt.Add(objTextBoxKC402)
        objTextBoxKC402.IsReadOnly = True
        objTextBoxKC402.Text = ""
        objTextBoxKC402.Top = columnY
        objTextBoxKC402.Left = intValueX2
        objTextBoxKC402.Width = defaultWidth
        objTextBoxKC402.Height = defaultHeight
        With objTextBoxKC402
            .Components.Add(objGearBelt01)
            .PropertyName = "Outside_Diameter"
            .TabIndex = 1
        End With

        columnY += columnSpacingY
        columnY += 10

        Dim objTextBoxKC403 As TextBoxKC

        objLabel = New LabelKC()
        colControlsGearBelt.Add(objLabel)
        objLabel.Text = objOptions.Language.Whole_Depth.ToString() & ":"
        objLabel.PropertyName = "Whole_Depth"
        objLabel.Left = intValueX2 - intLabelWidth
        objLabel.Top = columnY + 3

        objTextBoxKC403 = New TextBoxKC()
        colControlsGearBelt.Add(objTextBoxKC403)
        objTextBoxKC403.IsReadOnly = True
        objTextBoxKC403.Text = ""
        objTextBoxKC403.Top = columnY
        objTextBoxKC403.Left = intValueX2
        objTextBoxKC403.Width = defaultWidth
        objTextBoxKC403.Height = defaultHeight
        With objTextBoxKC403
            .Components.Add(objGearBelt01)
            .PropertyName = "Whole_Depth"
            .TabIndex = 1
        End With

        columnY += columnSpacingY
        columnY += 10

        Dim objTextBoxKC404 As TextBoxKC

        objLabel = New LabelKC()
        colControlsGearBelt.Add(objLabel)
        objLabel.Text = objOptions.Language.Flange_Thickness.ToString() & ":"
        objLabel.PropertyName = "Flange_Thickness"
        objLabel.Left = intValueX2 - intLabelWidth
        objLabel.Top = columnY + 3

        objTextBoxKC404 = New TextBoxKC()
        colControlsGearBelt.Add(objTextBoxKC404)
        objTextBoxKC404.IsReadOnly = True
        objTextBoxKC404.Text = ""
        objTextBoxKC404.Top = columnY
        objTextBoxKC404.Left = intValueX2
        objTextBoxKC404.Width = defaultWidth
        objTextBoxKC404.Height = defaultHeight
        With objTextBoxKC404
            .Components.Add(objGearBelt01)
            .PropertyName = "Flange_Thickness"
            .TabIndex = 1
        End With

        columnY += columnSpacingY
        columnY += 10

        Dim objTextBoxKC405 As TextBoxKC

        objLabel = New LabelKC()
        colControlsGearBelt.Add(objLabel)
        objLabel.Text = objOptions.Language.Flange_OD.ToString() & ":"
        objLabel.PropertyName = "Flange_OD"
        objLabel.Left = intValueX2 - intLabelWidth
        objLabel.Top = columnY + 3

        objTextBoxKC405 = New TextBoxKC()
        colControlsGearBelt.Add(objTextBoxKC405)
        objTextBoxKC405.IsReadOnly = True
        objTextBoxKC405.Text = ""
        objTextBoxKC405.Top = columnY
        objTextBoxKC405.Left = intValueX2
        objTextBoxKC405.Width = defaultWidth
        objTextBoxKC405.Height = defaultHeight
        With objTextBoxKC405
            .Components.Add(objGearBelt01)
            .PropertyName = "Flange_OD"
            .TabIndex = 1
        End With

        columnY += columnSpacingY
        columnY += 10

        Dim objTextBoxKC406 As TextBoxKC

        objLabel = New LabelKC()
        colControlsGearBelt.Add(objLabel)
        objLabel.Text = objOptions.Language.Flange_ID.ToString() & ":"
        objLabel.PropertyName = "Flange_ID"
        objLabel.Left = intValueX2 - intLabelWidth
        objLabel.Top = columnY + 3

        objTextBoxKC406 = New TextBoxKC()
        colControlsGearBelt.Add(objTextBoxKC406)
        objTextBoxKC406.IsReadOnly = True
        objTextBoxKC406.Text = ""
        objTextBoxKC406.Top = columnY
        objTextBoxKC406.Left = intValueX2
        objTextBoxKC406.Width = defaultWidth
        objTextBoxKC406.Height = defaultHeight
        With objTextBoxKC406
            .Components.Add(objGearBelt01)
            .PropertyName = "Flange_ID"
            .TabIndex = 1
        End With

        columnY += columnSpacingY
        columnY += 10

        Dim objTextBoxKC407 As TextBoxKC

        objLabel = New LabelKC()
        colControlsGearBelt.Add(objLabel)
        objLabel.Text = objOptions.Language.Tooth_Width.ToString() & ":"
        objLabel.PropertyName = "Tooth_Width"
        objLabel.Left = intValueX2 - intLabelWidth
        objLabel.Top = columnY + 3

        objTextBoxKC407 = New TextBoxKC()
        colControlsGearBelt.Add(objTextBoxKC407)
        objTextBoxKC407.IsReadOnly = True
        objTextBoxKC407.Text = ""
        objTextBoxKC407.Top = columnY
        objTextBoxKC407.Left = intValueX2
        objTextBoxKC407.Width = defaultWidth
        objTextBoxKC407.Height = defaultHeight
        With objTextBoxKC407
            .Components.Add(objGearBelt01)
            .PropertyName = "Tooth_Width"
            .TabIndex = 1
        End With

        columnY += columnSpacingY
        columnY += 10

        Dim objTextBoxKC408 As TextBoxKC

        objLabel = New LabelKC()
        colControlsGearBelt.Add(objLabel)
        objLabel.Text = objOptions.Language.Pulley_Width.ToString() & ":"
        objLabel.PropertyName = "Pulley_Width"
        objLabel.Left = intValueX2 - intLabelWidth
        objLabel.Top = columnY + 3

        objTextBoxKC408 = New TextBoxKC()
        colControlsGearBelt.Add(objTextBoxKC408)
        objTextBoxKC408.IsReadOnly = True
        objTextBoxKC408.Text = ""
        objTextBoxKC408.Top = columnY
        objTextBoxKC408.Left = intValueX2
        objTextBoxKC408.Width = defaultWidth
        objTextBoxKC408.Height = defaultHeight
        With objTextBoxKC408
            .Components.Add(objGearBelt01)
            .PropertyName = "Pulley_Width"
            .TabIndex = 1
        End With

        columnY += columnSpacingY
        columnY += 10

        ' Side buttons are narrow vertical tabs, 14 wide and 70 tall, placed 18 pixels in from the
        ' form's right edge. btnTextHeight is their running top, starting at 24, so CAD spans 24
        ' to 94 and Hub spans 94 to 164.
        Dim btnControlWidth As Short = 18
        Dim btnControlHeight As Short = 70
        Dim btnTextWidth As Short = 14
        Dim btnTextHeight As Short = 24

        ' btnCADGearBelt is an existing shared instance that is reconfigured here, not a new
        ' object. Any other holder of this field sees these settings, and unlike the input
        ' controls it is tied to objFormControls.
        colControlsGearBelt.Add(btnCADGearBelt)
        With btnCADGearBelt
            ' Left is computed once from Form1.Width at the time this runs. A later change in form
            ' width does not move the button unless this method runs again.
            .Left = Form1.Width - btnControlWidth
            .Top = btnTextHeight
            .Width = btnTextWidth
            .Height = btnControlHeight
            .Text = "CAD"
            .Components.Add(objFormControls)
            .UniqueName = "GearBeltCAD"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            ' Vertical text direction lets the caption fit on a button only 14 pixels wide.
            .Alignment = StringFormatFlags.DirectionVertical
        End With

        ' Moves the running top down by one button height, so Hub sits directly under CAD.
        btnTextHeight += btnControlHeight
        colControlsGearBelt.Add(btnHubGearBelt)
        With btnHubGearBelt
            .Left = Form1.Width - btnControlWidth
            .Top = btnTextHeight
            .Width = btnTextWidth
            .Height = btnControlHeight
            .Text = "Hub"
            .Components.Add(objFormControls)
            .UniqueName = "GearBeltHub"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            .Alignment = StringFormatFlags.DirectionVertical
        End With

        btnTextHeight += btnControlHeight

    End Sub

    Public Sub CreateControlsGearBeltAnnotate()

        ' Clearing first makes a rerun replace the panel rather than duplicate it. The shared tab
        ' strip is added first so the Create/Annotate tabs also appear on this panel.
        colGearBeltExpAnnotate.Clear()
        colGearBeltExpAnnotate.Add(myGearBeltTabCAD)

        'add property grid for insert table
        Dim objPropertyGrid As PropertyGridKC
        objPropertyGrid = New PropertyGridKC()
        colGearBeltExpAnnotate.Add(objPropertyGrid)

        With objPropertyGrid
            ' The grid starts at the left edge of the standard area and spans from top 50 to 490:
            ' height = 500 - 50 - 10 = 440.
            .Left = intFormWidthStandard(1)
            .Width = 225
            .Top = 50
            .Height = 500 - .Top - 10
        End With

        Dim intLeft As Short = intFormWidthStandard(1)

        ' Only the first button uses this start, 90 plus four row spacings; each later button sits
        ' three row spacings below the one before it.
        columnY = 90
        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        ' The button column x is (intFormWidthStandard(1) + 225 + intFormWidthStandard(2)) / 2 -
        ' 65: the midpoint between the grid's right edge and the second standard width, shifted
        ' left by 65. For example, with widths 300 and 700: 1225 / 2 = 612.5, stored as 612, then
        ' 612 - 65 = 547.
        intLeft = intFormWidthStandard(1) + objPropertyGrid.Width
        intLeft = intFormWidthStandard(2) + intLeft
        ' The division gives a Double. Storing it back into the Short rounds to the nearest whole
        ' number, with halves going to the even neighbour, which is why 612.5 became 612 in the
        ' example above.
        intLeft = intLeft / 2
        intLeft = intLeft - 35 - 30

        Dim objButtonTxtKC As ButtonTxtKC

        ' Each action button is a two-line ButtonTxtKC, 90 by 36, tied to objFormControls. Its
        ' PropertyName and UniqueName are the same string.
        objButtonTxtKC = New ButtonTxtKC()
        colGearBeltExpAnnotate.Add(objButtonTxtKC)
        objButtonTxtKC.Text1 = "Load Default"
        objButtonTxtKC.Text2 = "Annotation"
        objButtonTxtKC.Width = 90
        objButtonTxtKC.Height = 36
        With objButtonTxtKC
            .Components.Add(objFormControls)
            .PropertyName = "btnGearBeltLoadDefaultAnno"
            .UniqueName = "btnGearBeltLoadDefaultAnno"
            .Left = intLeft
            .Top = columnY
        End With

        ' Three row spacings separate consecutive action buttons, all in the same x column.
        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        objButtonTxtKC = New ButtonTxtKC()
        colGearBeltExpAnnotate.Add(objButtonTxtKC)
        objButtonTxtKC.Text1 = "Save as"
        objButtonTxtKC.Text2 = "Default"
        objButtonTxtKC.Width = 90
        objButtonTxtKC.Height = 36
        With objButtonTxtKC
            .Components.Add(objFormControls)
            .PropertyName = "btnGearBeltSaveasDefault"
            .UniqueName = "btnGearBeltSaveasDefault"
            .Left = intLeft
            .Top = columnY
        End With

        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        ' The two insert buttons differ only in their second caption line and their names, which
        ' keep their actions apart.
        objButtonTxtKC = New ButtonTxtKC()
        colGearBeltExpAnnotate.Add(objButtonTxtKC)
        objButtonTxtKC.Text1 = "Insert as"
        objButtonTxtKC.Text2 = "Table"
        objButtonTxtKC.Width = 90
        objButtonTxtKC.Height = 36
        With objButtonTxtKC
            .Components.Add(objFormControls)
            .PropertyName = "btnGearBeltInsertasTable"
            .UniqueName = "btnGearBeltInsertasTable"
            .Left = intLeft
            .Top = columnY
        End With

        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        objButtonTxtKC = New ButtonTxtKC()
        colGearBeltExpAnnotate.Add(objButtonTxtKC)
        objButtonTxtKC.Text1 = "Insert as"
        objButtonTxtKC.Text2 = "Text"
        objButtonTxtKC.Width = 90
        objButtonTxtKC.Height = 36
        With objButtonTxtKC
            .Components.Add(objFormControls)
            .PropertyName = "btnGearBeltInsertasText"
            .UniqueName = "btnGearBeltInsertasText"
            .Left = intLeft
            .Top = columnY
        End With

    End Sub

    Public Sub CreateControlsGearBeltCAD()

        ' Clearing first makes a rerun rebuild the panel. The shared tab strip is added first,
        ' ahead of this panel's own controls.
        colGearBeltExpCAD.Clear()
        colGearBeltExpCAD.Add(myGearBeltTabCAD)
        With myGearBeltTabCAD
            ' Tabs are rebuilt on every call, always Create then Annotate. Name holds the
            ' localized caption; PropertyName holds the fixed key.
            .colTabs.Clear()

            Dim objTabForPanel As TabKC

            objTabForPanel = New TabKC()
            objTabForPanel.Name = objOptions.Language.Create
            objTabForPanel.PropertyName = "Create"
            .colTabs.Add(objTabForPanel)

            objTabForPanel = New TabKC()
            objTabForPanel.Name = objOptions.Language.Annotate
            objTabForPanel.PropertyName = "Annotate"
            .colTabs.Add(objTabForPanel)

            ' The strip spans from the first standard width to 10 pixels short of the second, just
            ' below the top of the form at y = 26.
            .UniqueName = "GearBeltCAD"
            .Top = 26
            .Height = 20
            .Left = intFormWidthStandard(1)
            .Width = intFormWidthStandard(2) - intFormWidthStandard(1) - 10
            .TextCentered = True
        End With

        ' intLeft stays at the first standard width for every control on this panel, so the label
        ' and selector are left-aligned with the tab strip.
        Dim intLeft As Short = intFormWidthStandard(1)

        columnY = 90

        Dim objLabel As LabelKC

        objLabel = New LabelKC()
        colGearBeltExpCAD.Add(objLabel)
        objLabel.Text = objOptions.Language.Tooth_Pattern_in_CAD.ToString() & ":"
        objLabel.PropertyName = "Tooth_Pattern_in_CAD"
        objLabel.Top = columnY
        objLabel.Left = intLeft

        columnY += columnSpacingY

        Dim objComboBoxKC As ComboBoxKC

        objComboBoxKC = New ComboBoxKC()
        colGearBeltExpCAD.Add(objComboBoxKC)
        With objComboBoxKC
            .Left = intLeft
            .Top = columnY
            .Width = defaultWidth * 2.2
            .Height = defaultHeight
            .Items.Clear()
            ' Tooth-pattern choices come from the TeethToPattern enum nested in GearBelt. The
            ' selector is 2.2 default widths wide and bound under the key Teeth_To_Pattern.
            For Each objEnumItem In System.Enum.GetValues(GetType(GearBelt.TeethToPattern))
                .Items.Add(objEnumItem)
            Next
            .Components.Add(objGearBelt01)
            .PropertyName = "Teeth_To_Pattern"
        End With

        ' Leaves two row spacings plus 50 pixels of empty space between the selector and the
        ' create button.
        columnY += columnSpacingY * 2
        columnY += 50

        Dim objButtonImageKC As ButtonImgKC

        'create in cad
        objButtonImageKC = btnGearBeltCreateInCAD
        colGearBeltExpCAD.Add(objButtonImageKC)
        ' Uses image 0 for the normal state and image 6 for the disabled state, both from Form1's
        ' ImageList. The list must hold at least seven images, or Item(6) throws.
        objButtonImageKC.Image = Form1.ImageList1.Images.Item(0)
        objButtonImageKC.ImageDisabled = Form1.ImageList1.Images.Item(6)
        ' The create button sits 100 pixels right of the panel's left edge, at a fixed 37 by 27
        ' size.
        objButtonImageKC.Left = intLeft + 100
        objButtonImageKC.Top = columnY
        objButtonImageKC.Width = 37
        objButtonImageKC.Height = 27
        objButtonImageKC.UniqueName = "btnGearBeltCreateInCAD"

    End Sub
#End Region

End Module
