' Builds the hub-mounting section of the gear/belt expanded view by creating labels, text boxes
' and combo boxes and adding each one to Module1.colGearBeltExpHub. The layout has a single column
' of edit controls, with each caption label placed to its left. A shared running value, columnY,
' is reset to 60 and then moves down one row after each field, with extra 10-unit gaps between the
' bore, first-hub, second-hub and keyway groups. Every edit control gets DefaultGTX.objGearBelt01
' added to its Components and a PropertyName string. Each label's PropertyName repeats the
' objOptions.Language member that supplies its caption. The combo boxes are filled with every
' value of an enum, and the two keyseat text boxes are existing shared instances set to read-only
' rather than new controls.
Partial Module CreateControls

    Sub CreateControlsGearBeltHub()

        '--- Title: Hub ------------------------------------------------------------------------------

        Dim label_Hub As New LabelKC
        ' The title is added to the collection before its properties are set, so the collection
        ' holds the reference and later assignments still reach the same object.
        colGearBeltExpHub.Add(label_Hub)
        label_Hub.Text = objOptions.Language.HUB_MOUNTING.ToString & ":"
        label_Hub.PropertyName = "HUB_MOUNTING"
        ' The title is centred by offset: with illustrative widths (0)=400, (1)=400 and (2)=800,
        ' Left = 400 + (800 - 400) / 2 + 30 = 630; "/" is floating division, so odd differences
        ' give a .5 that is converted when stored.
        label_Hub.Left = intFormWidthStandard(1) + ((intFormWidthStandard(2) - intFormWidthStandard(0)) / 2) + 30
        label_Hub.Top = 40
        label_Hub.FontSize = 16
        label_Hub.Text_Alignment = TextAlignment.Center
        ' The title is the only control in this method that sets VisibleEnabledOnExpandedOnly; the
        ' field controls leave it at whatever LabelKC and TextBoxKC default to.
        label_Hub.VisibleEnabledOnExpandedOnly = True

        '--- Diameter: Bore -----------------------------------------------------------------------

        Dim distanceFromLeft As Int16 = 130
        ' The edit column starts 130 to the right of intFormWidthStandard(1), and every label
        ' below subtracts that same 130, so each caption's Left equals intFormWidthStandard(1);
        ' changing distanceFromLeft moves the boxes but not the labels. Storing the sum in Int16
        ' throws OverflowException if it passes 32767.
        Dim column1EditBoxLeft As Int16 = intFormWidthStandard(1) + distanceFromLeft
        ' The type is inferred from the sum, and the value is only used to derive
        ' column2TextBoxLeft further down.
        Dim column2ButtonLeft = column1EditBoxLeft + columnSpacingX


        ' Assigning rather than adding makes the layout start at the same height on every call,
        ' whatever columnY held before.
        columnY = 60


        Dim textBox_Bore As New TextBoxKC
        ' The same pattern repeats for every field: an editable, empty box at the current columnY
        ' in the edit column, with size defaultWidth by defaultHeight.
        Module1.colGearBeltExpHub.Add(textBox_Bore)
        With textBox_Bore
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = column1EditBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            ' Adding DefaultGTX.objGearBelt01 to Components, together with PropertyName, links the
            ' box to that object by the property name string, so the string must match the name
            ' the consumer of Components and PropertyName expects.
            .Components.Add(DefaultGTX.objGearBelt01)
            .PropertyName = "Bore"
        End With

        Dim label_Bore As New LabelKC
        Module1.colGearBeltExpHub.Add(label_Bore)
        label_Bore.Text = objOptions.Language.Bore_Diameter.ToString & ":"
        label_Bore.PropertyName = "Bore_Diameter"
        ' The label sits 3 below its control's top so its text lines up with the box content
        ' rather than the box border.
        label_Bore.Top = columnY + 3
        label_Bore.Left = column1EditBoxLeft - distanceFromLeft

        ' Each field advances by columnSpacingY, so a row's pitch is set entirely by that shared
        ' value; a spacing smaller than defaultHeight would make boxes overlap.
        columnY += columnSpacingY

        '--- Chamfer: Bore ---------------------------------------------------------------------------

        Dim textBox_Bore_Chamfer As New TextBoxKC
        Module1.colGearBeltExpHub.Add(textBox_Bore_Chamfer)
        With textBox_Bore_Chamfer
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = column1EditBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objGearBelt01)
            .PropertyName = "Bore_Chamfer"
        End With
        Dim label_Bore_Chamfer As New LabelKC
        Module1.colGearBeltExpHub.Add(label_Bore_Chamfer)
        label_Bore_Chamfer.Text = objOptions.Language.Bore_Chamfer.ToString & ":"
        ' Here the label's PropertyName is identical to its text box's ("Bore_Chamfer"), while
        ' most other rows use different strings for label and box.
        label_Bore_Chamfer.PropertyName = "Bore_Chamfer"
        label_Bore_Chamfer.Top = columnY + 3
        label_Bore_Chamfer.Left = column1EditBoxLeft - distanceFromLeft

        columnY += columnSpacingY

        '--- Diameter: Hub 1st ----------------------------------------------------------------------

        columnY += 10

        ' The 10 added just above separates the bore group from the first-hub group. For example,
        ' with columnSpacingY = 30, the bore row is at 60, the chamfer at 90, and the first hub
        ' diameter at 120 + 10 = 130.
        Dim textBox_Hub_1st_Side_Diameter As New TextBoxKC
        Module1.colGearBeltExpHub.Add(textBox_Hub_1st_Side_Diameter)
        With textBox_Hub_1st_Side_Diameter
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = column1EditBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objGearBelt01)
            .PropertyName = "Hub_1st_Side_Diameter"
        End With
        Dim label_Hub_1st_Side_Diameter As New LabelKC
        Module1.colGearBeltExpHub.Add(label_Hub_1st_Side_Diameter)
        label_Hub_1st_Side_Diameter.Text = objOptions.Language.Hub_Diameter_1st.ToString & ":"
        label_Hub_1st_Side_Diameter.PropertyName = "Hub_Diameter_1st"
        label_Hub_1st_Side_Diameter.Top = columnY + 3
        label_Hub_1st_Side_Diameter.Left = column1EditBoxLeft - distanceFromLeft

        columnY += columnSpacingY

        '--- Projection: Hub 1st -------------------------------------------------------------------

        Dim textBox_Hub_1st_Side_Projection As New TextBoxKC
        Module1.colGearBeltExpHub.Add(textBox_Hub_1st_Side_Projection)
        With textBox_Hub_1st_Side_Projection
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = column1EditBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objGearBelt01)
            .PropertyName = "Hub_1st_Side_Projection"
        End With
        Dim label_Hub_1st_Side_Projection As New LabelKC
        Module1.colGearBeltExpHub.Add(label_Hub_1st_Side_Projection)
        label_Hub_1st_Side_Projection.Text = objOptions.Language.Hub_Projection_1st.ToString & ":"
        label_Hub_1st_Side_Projection.PropertyName = "Hub_Projection_1st"
        label_Hub_1st_Side_Projection.Top = columnY + 3
        label_Hub_1st_Side_Projection.Left = column1EditBoxLeft - distanceFromLeft

        columnY += columnSpacingY

        '--- Chamfer: Hub 1st  -----------------------------------------------------------------------

        Dim textBox_Hub_1st_Side_Chamfer As New TextBoxKC
        Module1.colGearBeltExpHub.Add(textBox_Hub_1st_Side_Chamfer)
        With textBox_Hub_1st_Side_Chamfer
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = column1EditBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objGearBelt01)
            .PropertyName = "Hub_1st_Side_Chamfer"
        End With
        Dim label_Hub_1st_Side_Chamfer As New LabelKC
        Module1.colGearBeltExpHub.Add(label_Hub_1st_Side_Chamfer)
        label_Hub_1st_Side_Chamfer.Text = objOptions.Language.Hub_Chamfer_1st.ToString & ":"
        label_Hub_1st_Side_Chamfer.PropertyName = "Hub_Chamfer_1st"
        label_Hub_1st_Side_Chamfer.Top = columnY + 3
        label_Hub_1st_Side_Chamfer.Left = column1EditBoxLeft - distanceFromLeft

        columnY += columnSpacingY

        ' A second 10-unit gap separates the first-hub trio from the second-hub trio. Together
        ' with the gap before the keyway, the total extra height in this method is 30 beyond the
        ' per-row spacing.
        columnY += 10

        '--- Diameter: Hub 2nd ----------------------------------------------------------------------

        Dim textBox_Hub_2nd_Side_Diameter As New TextBoxKC
        Module1.colGearBeltExpHub.Add(textBox_Hub_2nd_Side_Diameter)
        With textBox_Hub_2nd_Side_Diameter
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = column1EditBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objGearBelt01)
            .PropertyName = "Hub_2nd_Side_Diameter"
        End With
        Dim label_Hub_2nd_Side_Diameter As New LabelKC
        Module1.colGearBeltExpHub.Add(label_Hub_2nd_Side_Diameter)
        label_Hub_2nd_Side_Diameter.Text = objOptions.Language.Hub_Diameter_2nd.ToString & ":"
        label_Hub_2nd_Side_Diameter.PropertyName = "Hub_Diameter_2nd"
        label_Hub_2nd_Side_Diameter.Top = columnY + 3
        label_Hub_2nd_Side_Diameter.Left = column1EditBoxLeft - distanceFromLeft

        columnY += columnSpacingY

        '--- Projection: Hub 2nd -------------------------------------------------------------------

        Dim textBox_Hub_2nd_Side_Projection As New TextBoxKC
        Module1.colGearBeltExpHub.Add(textBox_Hub_2nd_Side_Projection)
        With textBox_Hub_2nd_Side_Projection
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = column1EditBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objGearBelt01)
            .PropertyName = "Hub_2nd_Side_Projection"
        End With
        Dim label_Hub_2nd_Side_Projection As New LabelKC
        Module1.colGearBeltExpHub.Add(label_Hub_2nd_Side_Projection)
        label_Hub_2nd_Side_Projection.Text = objOptions.Language.Hub_Projection_2nd.ToString & ":"
        label_Hub_2nd_Side_Projection.PropertyName = "Hub_Projection_2nd"
        label_Hub_2nd_Side_Projection.Top = columnY + 3
        label_Hub_2nd_Side_Projection.Left = column1EditBoxLeft - distanceFromLeft


        ' The second-hub rows mirror the first-hub rows exactly, with only the PropertyName values
        ' and Language captions changing from 1st to 2nd.
        columnY += columnSpacingY

        '--- Chamfer: Hub 2nd  -----------------------------------------------------------------------

        Dim textBox_Hub_2nd_Side_Chamfer As New TextBoxKC
        Module1.colGearBeltExpHub.Add(textBox_Hub_2nd_Side_Chamfer)
        With textBox_Hub_2nd_Side_Chamfer
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = column1EditBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objGearBelt01)
            .PropertyName = "Hub_2nd_Side_Chamfer"
        End With
        Dim label_Hub_2nd_Side_Chamfer As New LabelKC
        Module1.colGearBeltExpHub.Add(label_Hub_2nd_Side_Chamfer)
        label_Hub_2nd_Side_Chamfer.Text = objOptions.Language.Hub_Chamfer_2nd.ToString & ":"
        label_Hub_2nd_Side_Chamfer.PropertyName = "Hub_Chamfer_2nd"
        label_Hub_2nd_Side_Chamfer.Top = columnY + 3
        label_Hub_2nd_Side_Chamfer.Left = column1EditBoxLeft - distanceFromLeft

        columnY += columnSpacingY

        '--- Keyway --------------------------------------------------------------------------------
        columnY += 10

        ' defaultWidth / 2 is floating division, and assigning the result to Int16 rounds half
        ' values to the nearest even number. For example, column2ButtonLeft 700 with defaultWidth
        ' 75 gives 737.5, stored as 738.
        Dim column2TextBoxLeft As Int16 = column2ButtonLeft + (defaultWidth / 2)


        Dim comboBox_GearBeltKeyway As New ComboBoxKC
        Module1.colGearBeltExpHub.Add(comboBox_GearBeltKeyway)
        With comboBox_GearBeltKeyway
            .Left = column1EditBoxLeft
            .Top = columnY
            ' The keyway combo is twice the normal width and 1.5 times the normal height, so it is
            ' taller than the other rows.
            .Width = defaultWidth * 2
            .Height = defaultHeight * 1.5
            ' Clearing first means the list holds exactly one entry per enum member even if Items
            ' was already filled.
            .Items.Clear()
            ' [Enum].GetValues returns the members in the order of their underlying values, so the
            ' drop-down order follows the HubBore.BoreKeyway declaration values. The items are
            ' enum values, not strings, so selections compare as enum members.
            For Each gt As HubBore.BoreKeyway In [Enum].GetValues(GetType(HubBore.BoreKeyway))
                .Items.Add(gt)
            Next
            .Components.Add(DefaultGTX.objGearBelt01)
            .PropertyName = "Keyway"
            .FontStyle = FontStyle.Regular
        End With

        Dim label_GearBeltKeyway As New LabelKC
        Module1.colGearBeltExpHub.Add(label_GearBeltKeyway)
        label_GearBeltKeyway.Text = objOptions.Language.Keyway.ToString & ":"
        label_GearBeltKeyway.PropertyName = "Keyway"
        label_GearBeltKeyway.Top = columnY + 3
        label_GearBeltKeyway.Left = column1EditBoxLeft - distanceFromLeft

        ' This extra step makes room for the taller keyway combo. With defaultHeight = 20, the
        ' combo is 30 high, and columnY gains 12 before the usual row spacing.
        columnY += (defaultHeight * 0.6)
        columnY += columnSpacingY


        ' txtGearBeltKeyseatDepth is a shared instance, not one created here. Each call of this
        ' method adds that same object to the collection and repositions it.
        Module1.colGearBeltExpHub.Add(txtGearBeltKeyseatDepth)
        With txtGearBeltKeyseatDepth
            ' The keyseat depth and width boxes are the only read-only text boxes in this section,
            ' so their content can only be set from code.
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = column1EditBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objGearBelt01)
            .PropertyName = "Keyseat_Depth"
        End With

        Dim label_GearBeltKeywayDepth As New LabelKC
        Module1.colGearBeltExpHub.Add(label_GearBeltKeywayDepth)
        label_GearBeltKeywayDepth.Text = objOptions.Language.Keyway_Depth.ToString & ":"
        label_GearBeltKeywayDepth.PropertyName = "Keyway_Depth"
        label_GearBeltKeywayDepth.Top = columnY + 3
        label_GearBeltKeywayDepth.Left = column1EditBoxLeft - distanceFromLeft

        columnY += columnSpacingY

        ' The keyseat width box follows the depth box's setup, including read-only and the same
        ' Components entry, one row lower.
        Module1.colGearBeltExpHub.Add(txtGearBeltKeyseatWidth)
        With txtGearBeltKeyseatWidth
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = column1EditBoxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objGearBelt01)
            .PropertyName = "Keyseat_Width"
        End With

        Dim label_GearBeltKeywayWidth As New LabelKC
        Module1.colGearBeltExpHub.Add(label_GearBeltKeywayWidth)
        label_GearBeltKeywayWidth.Text = objOptions.Language.Keyway_Width.ToString & ":"
        label_GearBeltKeywayWidth.PropertyName = "Keyway_Width"
        label_GearBeltKeywayWidth.Top = columnY + 3
        label_GearBeltKeywayWidth.Left = column1EditBoxLeft - distanceFromLeft

        columnY += columnSpacingY

        Dim combo_GearBeltKeywayPosition As New ComboBoxKC
        Module1.colGearBeltExpHub.Add(combo_GearBeltKeywayPosition)
        With combo_GearBeltKeywayPosition
            .Left = column1EditBoxLeft
            .Top = columnY
            .Width = defaultWidth * 2
            .Height = defaultHeight
            .Items.Clear()
            ' The position combo is filled from KeywayPos in the same way as the keyway list,
            ' using normal height instead of 1.5 times.
            For Each gt As KeywayPos In [Enum].GetValues(GetType(KeywayPos))
                .Items.Add(gt)
            Next
            .Components.Add(DefaultGTX.objGearBelt01)
            .PropertyName = "Keyway_Position"
            .FontStyle = FontStyle.Regular
        End With

        Dim label_GearBeltKeywayPosition As New LabelKC
        Module1.colGearBeltExpHub.Add(label_GearBeltKeywayPosition)
        label_GearBeltKeywayPosition.Text = objOptions.Language.Keyway_Position.ToString & ":"
        label_GearBeltKeywayPosition.PropertyName = "Keyway_Position"
        label_GearBeltKeywayPosition.Top = columnY + 3
        label_GearBeltKeywayPosition.Left = column1EditBoxLeft - distanceFromLeft

        columnY += columnSpacingY

        Dim combo_MountingBushingSide As New ComboBoxKC
        Module1.colGearBeltExpHub.Add(combo_MountingBushingSide)
        With combo_MountingBushingSide
            .Left = column1EditBoxLeft
            .Top = columnY
            .Width = defaultWidth * 2
            .Height = defaultHeight
            .Items.Clear()
            ' The bushing side choices come from HubBore.BushingSide, and the combo is linked to
            ' the property named "Mounting_Bushing_Side".
            For Each gt As HubBore.BushingSide In [Enum].GetValues(GetType(HubBore.BushingSide))
                .Items.Add(gt)
            Next
            .Components.Add(DefaultGTX.objGearBelt01)
            .PropertyName = "Mounting_Bushing_Side"
            .FontStyle = FontStyle.Regular

        End With

        Dim label_Bushing_Side As New LabelKC
        Module1.colGearBeltExpHub.Add(label_Bushing_Side)
        label_Bushing_Side.Text = objOptions.Language.Bushing_Side.ToString & ":"
        label_Bushing_Side.PropertyName = "Bushing_Side"
        label_Bushing_Side.Top = columnY + 3
        label_Bushing_Side.Left = column1EditBoxLeft - distanceFromLeft

        columnY += columnSpacingY

        '--- Mounting Style -----

        Dim label_Split_Taper_Bushing As New LabelKC
        ' In this last row the label is added to the collection before its combo, the reverse of
        ' every other row, so anything that walks the collection in order meets this caption
        ' first.
        Module1.colGearBeltExpHub.Add(label_Split_Taper_Bushing)
        label_Split_Taper_Bushing.Text = objOptions.Language.Split_Taper_Bushing.ToString & ":"
        label_Split_Taper_Bushing.PropertyName = "Split_Taper_Bushing"
        label_Split_Taper_Bushing.Top = columnY + 3
        label_Split_Taper_Bushing.Left = column1EditBoxLeft - distanceFromLeft


        Dim combo_Split_Taper_Bushing As New ComboBoxKC
        Module1.colGearBeltExpHub.Add(combo_Split_Taper_Bushing)
        With combo_Split_Taper_Bushing
            .Left = column1EditBoxLeft
            .Top = columnY
            .Width = defaultWidth * 2
            .Height = defaultHeight
            .Items.Clear()
            ' The mounting style list is filled from Bushing.MountingStyle values in their
            ' declaration order.
            For Each gt As Bushing.MountingStyle In [Enum].GetValues(GetType(Bushing.MountingStyle))
                .Items.Add(gt)
            Next
            .Components.Add(DefaultGTX.objGearBelt01)
            .PropertyName = "Mounting_Split_Taper_Bushing"
            .FontStyle = FontStyle.Regular

        End With

        ' The final advance leaves columnY one row below the last combo. Code that reads columnY
        ' after this method sees that position, not the combo's top.
        columnY += columnSpacingY

    End Sub

End Module
