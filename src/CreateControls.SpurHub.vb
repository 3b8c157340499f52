' Builds the hub-mounting section of the expanded spur view: a centred heading, "pinion" and
' "gear" column headers, then one row per hub setting, each with a pinion editor on the left, a
' gear editor on the right and a single label to the left of both. Every control goes into
' colSpurExpHub. Each editor is linked to DefaultGTX.objSpurGear1 for the pinion or
' DefaultGTX.objSpurGear2 for the gear, and is tagged with a PinionGearBoth value and a
' PropertyName. Placement relies on the shared columnY, which is set once and then advanced after
' each row, so rows must be built in order. The horizontal offsets are recomputed twice along the
' way: once to spread the two columns apart, and once to make room for the wider combo boxes.
Partial Module CreateControls

    Public Sub CreateControlsSpurHub()
        ' The section heading is created first and is the only control placed at a fixed Top of
        ' 40, above the first row, which starts at columnY = 80.
        Dim lblSpurHubMount As New LabelKC
        colSpurExpHub.Add(lblSpurHubMount)
        lblSpurHubMount.Text = objOptions.Language.HUB_MOUNTING.ToString
        lblSpurHubMount.PropertyName = "HUB_MOUNTING"
        ' Centres the heading relative to the form-width table. For example, if
        ' intFormWidthStandard held 400, 300 and 700 for indices 0, 1 and 2, then Left = 300 +
        ' (700 - 400) / 2 + 30 = 480.
        lblSpurHubMount.Left = intFormWidthStandard(1) + (intFormWidthStandard(2) - intFormWidthStandard(0)) / 2 + 30
        lblSpurHubMount.Top = 40
        lblSpurHubMount.FontSize = 16
        lblSpurHubMount.Text_Alignment = TextAlignment.Center
        ' Only the heading sets this flag in this method; every other control keeps its default.
        lblSpurHubMount.VisibleEnabledOnExpandedOnly = True
        ' leftLabel is the distance from a label's left edge to the pinion input. The division
        ' yields a Double that is rounded into a Short. For example, a defaultWidth of 75 gives
        ' 100 + 37.5 = 137.5, which rounds to 138.
        Dim leftLabel As Short = 100 + defaultWidth / 2
        ' The pinion column starts leftLabel past intFormWidthStandard(1), and the gear column
        ' starts columnSpacingX further right.
        Dim leftInput1 As Short = intFormWidthStandard(1) + leftLabel
        Dim leftInput2 As Short = leftInput1 + columnSpacingX
        ' columnY is not declared here, so this assignment resets a shared position. Every later
        ' row depends on it starting at 80.
        columnY = 80

        ' Moves the pinion column left and the gear column right by a quarter width each, widening
        ' the gap by defaultWidth / 2. With defaultWidth 80, for example, the gap grows by 40
        ' pixels.
        leftInput1 = leftInput1 - defaultWidth / 4
        leftInput2 = leftInput2 + defaultWidth / 4

        Dim lblHubPinyP As New LabelKC
        colSpurExpHub.Add(lblHubPinyP)
        lblHubPinyP.Text = objOptions.Language.PINION.ToString
        lblHubPinyP.PropertyName = "PINION"
        ' Offsetting by half the input width places the header over the middle of the pinion text
        ' box. The centred alignment keeps the text balanced about that point.
        lblHubPinyP.Left = leftInput1 + defaultWidth / 2
        lblHubPinyP.Top = columnY
        lblHubPinyP.FontSize = 14
        lblHubPinyP.Text_Alignment = TextAlignment.Center

        Dim lblHubGearG As New LabelKC
        colSpurExpHub.Add(lblHubGearG)
        lblHubGearG.Text = objOptions.Language.GEAR.ToString
        lblHubGearG.PropertyName = "GEAR"
        lblHubGearG.FontSize = 14
        ' Positioned the same way over the gear column.
        lblHubGearG.Left = leftInput2 + defaultWidth / 2
        lblHubGearG.Top = columnY
        lblHubGearG.Text_Alignment = TextAlignment.Center

        ' Each row advance uses columnSpacingY. Controls in the same row share one columnY value.
        columnY = columnY + columnSpacingY

        ' Each editable row follows the same pattern: a pinion text box, then the row label, then
        ' a gear text box, all added to colSpurExpHub in that order.
        Dim txtSpurBoreDiameterp As New TextBoxKC
        colSpurExpHub.Add(txtSpurBoreDiameterp)
        ' The box is editable and starts empty. Its content is not filled in by this method.
        txtSpurBoreDiameterp.IsReadOnly = False
        txtSpurBoreDiameterp.Text = ""
        txtSpurBoreDiameterp.Top = columnY
        txtSpurBoreDiameterp.Left = leftInput1
        txtSpurBoreDiameterp.Width = defaultWidth
        txtSpurBoreDiameterp.Height = defaultHeight

        With txtSpurBoreDiameterp
            ' objSpurGear1 is the pinion object in every row. The gear-side controls use
            ' objSpurGear2 instead.
            .Components.Add(DefaultGTX.objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            ' Pinion and gear editors share the same PropertyName. The Components entry and
            ' ForPinionGearBoth are what tell the two apart.
            .PropertyName = "Bore"

        End With


        ' One label serves both columns of the row. Its PropertyName matches the Language member
        ' it reads its text from.
        Dim lblSpurBoreDiameterp As New LabelKC
        colSpurExpHub.Add(lblSpurBoreDiameterp)
        lblSpurBoreDiameterp.Text = objOptions.Language.Bore_Diameter.ToString & ":"
        lblSpurBoreDiameterp.PropertyName = "Bore_Diameter"
        ' The 3-pixel drop lines the label text up with the text inside the box beside it.
        lblSpurBoreDiameterp.Top = columnY + 3
        ' leftInput1 - leftLabel works out to intFormWidthStandard(1) - defaultWidth / 4 after the
        ' shift above. Every row label therefore shares the same left edge, apart from rounding
        ' into Short.
        lblSpurBoreDiameterp.Left = leftInput1 - leftLabel

        ' The gear editor mirrors the pinion one but sits at leftInput2 and uses objSpurGear2.
        Dim txtSpurBoreDiameterg As New TextBoxKC
        colSpurExpHub.Add(txtSpurBoreDiameterg)
        txtSpurBoreDiameterg.IsReadOnly = False
        txtSpurBoreDiameterg.Text = ""
        txtSpurBoreDiameterg.Top = columnY
        txtSpurBoreDiameterg.Left = leftInput2
        txtSpurBoreDiameterg.Width = defaultWidth
        txtSpurBoreDiameterg.Height = defaultHeight

        With txtSpurBoreDiameterg
            .Components.Add(DefaultGTX.objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Bore"

        End With

        ' The bore chamfer row follows the same layout as the bore row.
        columnY = columnY + columnSpacingY

        Dim txtSpurBoreChamferp As New TextBoxKC
        colSpurExpHub.Add(txtSpurBoreChamferp)
        txtSpurBoreChamferp.IsReadOnly = False
        txtSpurBoreChamferp.Text = ""
        txtSpurBoreChamferp.Top = columnY
        txtSpurBoreChamferp.Left = leftInput1
        txtSpurBoreChamferp.Width = defaultWidth
        txtSpurBoreChamferp.Height = defaultHeight

        With txtSpurBoreChamferp
            .Components.Add(DefaultGTX.objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Bore_Chamfer"

        End With

        Dim lblSpurBoreChamferp As New LabelKC
        colSpurExpHub.Add(lblSpurBoreChamferp)
        lblSpurBoreChamferp.Text = objOptions.Language.Bore_Chamfer.ToString & ":"
        lblSpurBoreChamferp.PropertyName = "Bore_Chamfer"
        lblSpurBoreChamferp.Top = columnY + 3
        lblSpurBoreChamferp.Left = leftInput1 - leftLabel

        Dim txtSpurBoreChamferg As New TextBoxKC
        colSpurExpHub.Add(txtSpurBoreChamferg)
        txtSpurBoreChamferg.IsReadOnly = False
        txtSpurBoreChamferg.Text = ""
        txtSpurBoreChamferg.Top = columnY
        txtSpurBoreChamferg.Left = leftInput2
        txtSpurBoreChamferg.Width = defaultWidth
        txtSpurBoreChamferg.Height = defaultHeight

        With txtSpurBoreChamferg
            .Components.Add(DefaultGTX.objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Bore_Chamfer"

        End With

        ' The extra 10 pixels open a visible gap between the bore rows and the first-side hub
        ' rows.
        columnY = columnY + columnSpacingY
        columnY += 10

        ' The first-side hub rows for diameter, projection and chamfer repeat the
        ' pinion/label/gear pattern, with PropertyName values beginning "Hub_1st_Side_".
        Dim txtSpurHubDia1p As New TextBoxKC
        colSpurExpHub.Add(txtSpurHubDia1p)
        txtSpurHubDia1p.IsReadOnly = False
        txtSpurHubDia1p.Text = ""
        txtSpurHubDia1p.Top = columnY
        txtSpurHubDia1p.Left = leftInput1
        txtSpurHubDia1p.Width = defaultWidth
        txtSpurHubDia1p.Height = defaultHeight

        With txtSpurHubDia1p
            .Components.Add(DefaultGTX.objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Hub_1st_Side_Diameter"

        End With

        Dim lblSpurHubDia1p As New LabelKC
        colSpurExpHub.Add(lblSpurHubDia1p)
        ' Label PropertyName values use a different naming scheme from the editors, for example
        ' "Hub_Diameter_1st" versus "Hub_1st_Side_Diameter". Each label's value follows the
        ' Language member it reads.
        lblSpurHubDia1p.Text = objOptions.Language.Hub_Diameter_1st.ToString & ":"
        lblSpurHubDia1p.PropertyName = "Hub_Diameter_1st"
        lblSpurHubDia1p.Top = columnY + 3
        lblSpurHubDia1p.Left = leftInput1 - leftLabel

        Dim txtSpurHubDia1g As New TextBoxKC
        colSpurExpHub.Add(txtSpurHubDia1g)
        txtSpurHubDia1g.IsReadOnly = False
        txtSpurHubDia1g.Text = ""
        txtSpurHubDia1g.Top = columnY
        txtSpurHubDia1g.Left = leftInput2
        txtSpurHubDia1g.Width = defaultWidth
        txtSpurHubDia1g.Height = defaultHeight

        With txtSpurHubDia1g
            .Components.Add(DefaultGTX.objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Hub_1st_Side_Diameter"

        End With

        columnY = columnY + columnSpacingY

        ' Projection row for the first side.
        Dim txtSpurHubProjection1p As New TextBoxKC
        colSpurExpHub.Add(txtSpurHubProjection1p)
        txtSpurHubProjection1p.IsReadOnly = False
        txtSpurHubProjection1p.Text = ""
        txtSpurHubProjection1p.Top = columnY
        txtSpurHubProjection1p.Left = leftInput1
        txtSpurHubProjection1p.Width = defaultWidth
        txtSpurHubProjection1p.Height = defaultHeight

        With txtSpurHubProjection1p
            .Components.Add(DefaultGTX.objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Hub_1st_Side_Projection"

        End With

        Dim lblSpurHubProjection1p As New LabelKC
        colSpurExpHub.Add(lblSpurHubProjection1p)
        lblSpurHubProjection1p.Text = objOptions.Language.Hub_Projection_1st.ToString & ":"
        lblSpurHubProjection1p.PropertyName = "Hub_Projection_1st"
        lblSpurHubProjection1p.Top = columnY + 3
        lblSpurHubProjection1p.Left = leftInput1 - leftLabel

        Dim txtSpurHubProjection1g As New TextBoxKC
        colSpurExpHub.Add(txtSpurHubProjection1g)
        txtSpurHubProjection1g.IsReadOnly = False
        txtSpurHubProjection1g.Text = ""
        txtSpurHubProjection1g.Top = columnY
        txtSpurHubProjection1g.Left = leftInput2
        txtSpurHubProjection1g.Width = defaultWidth
        txtSpurHubProjection1g.Height = defaultHeight

        With txtSpurHubProjection1g
            .Components.Add(DefaultGTX.objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Hub_1st_Side_Projection"

        End With

        columnY = columnY + columnSpacingY

        ' Chamfer row for the first side.
        Dim txtSpurHubChamfer1p As New TextBoxKC
        colSpurExpHub.Add(txtSpurHubChamfer1p)
        txtSpurHubChamfer1p.IsReadOnly = False
        txtSpurHubChamfer1p.Text = ""
        txtSpurHubChamfer1p.Top = columnY
        txtSpurHubChamfer1p.Left = leftInput1
        txtSpurHubChamfer1p.Width = defaultWidth
        txtSpurHubChamfer1p.Height = defaultHeight

        With txtSpurHubChamfer1p
            .Components.Add(DefaultGTX.objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Hub_1st_Side_Chamfer"

        End With

        Dim lblSpurHubChamfer1p As New LabelKC
        colSpurExpHub.Add(lblSpurHubChamfer1p)
        lblSpurHubChamfer1p.Text = objOptions.Language.Hub_Chamfer_1st.ToString & ":"
        lblSpurHubChamfer1p.PropertyName = "Hub_Chamfer_1st"
        lblSpurHubChamfer1p.Top = columnY + 3
        lblSpurHubChamfer1p.Left = leftInput1 - leftLabel

        Dim txtSpurHubChamfer1g As New TextBoxKC
        colSpurExpHub.Add(txtSpurHubChamfer1g)
        txtSpurHubChamfer1g.IsReadOnly = False
        txtSpurHubChamfer1g.Text = ""
        txtSpurHubChamfer1g.Top = columnY
        txtSpurHubChamfer1g.Left = leftInput2
        txtSpurHubChamfer1g.Width = defaultWidth
        txtSpurHubChamfer1g.Height = defaultHeight

        With txtSpurHubChamfer1g
            .Components.Add(DefaultGTX.objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Hub_1st_Side_Chamfer"

        End With

        ' A second 10-pixel gap separates the first-side group from the second-side group.
        columnY = columnY + columnSpacingY
        columnY += 10

        ' The second-side rows mirror the first-side rows with "Hub_2nd_Side_" property names.
        Dim txtSpurHubDia2p As New TextBoxKC
        colSpurExpHub.Add(txtSpurHubDia2p)
        txtSpurHubDia2p.IsReadOnly = False
        txtSpurHubDia2p.Text = ""
        txtSpurHubDia2p.Top = columnY
        txtSpurHubDia2p.Left = leftInput1
        txtSpurHubDia2p.Width = defaultWidth
        txtSpurHubDia2p.Height = defaultHeight

        With txtSpurHubDia2p
            .Components.Add(DefaultGTX.objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Hub_2nd_Side_Diameter"

        End With

        Dim lblSpurHubDia2p As New LabelKC
        colSpurExpHub.Add(lblSpurHubDia2p)
        lblSpurHubDia2p.Text = objOptions.Language.Hub_Diameter_2nd.ToString & ":"
        lblSpurHubDia2p.PropertyName = "Hub_Diameter_2nd"
        lblSpurHubDia2p.Top = columnY + 3
        lblSpurHubDia2p.Left = leftInput1 - leftLabel

        Dim txtSpurHubDia2g As New TextBoxKC
        colSpurExpHub.Add(txtSpurHubDia2g)
        txtSpurHubDia2g.IsReadOnly = False
        txtSpurHubDia2g.Text = ""
        txtSpurHubDia2g.Top = columnY
        txtSpurHubDia2g.Left = leftInput2
        txtSpurHubDia2g.Width = defaultWidth
        txtSpurHubDia2g.Height = defaultHeight

        With txtSpurHubDia2g
            .Components.Add(DefaultGTX.objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Hub_2nd_Side_Diameter"

        End With

        columnY = columnY + columnSpacingY

        ' Projection row for the second side.
        Dim txtSpurHubProjection2p As New TextBoxKC
        colSpurExpHub.Add(txtSpurHubProjection2p)
        txtSpurHubProjection2p.IsReadOnly = False
        txtSpurHubProjection2p.Text = ""
        txtSpurHubProjection2p.Top = columnY
        txtSpurHubProjection2p.Left = leftInput1
        txtSpurHubProjection2p.Width = defaultWidth
        txtSpurHubProjection2p.Height = defaultHeight

        With txtSpurHubProjection2p
            .Components.Add(DefaultGTX.objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Hub_2nd_Side_Projection"

        End With

        Dim lblSpurHubProjection2p As New LabelKC
        colSpurExpHub.Add(lblSpurHubProjection2p)
        lblSpurHubProjection2p.Text = objOptions.Language.Hub_Projection_2nd.ToString & ":"
        lblSpurHubProjection2p.PropertyName = "Hub_Projection_2nd"
        lblSpurHubProjection2p.Top = columnY + 3
        lblSpurHubProjection2p.Left = leftInput1 - leftLabel

        Dim txtSpurHubProjection2g As New TextBoxKC
        colSpurExpHub.Add(txtSpurHubProjection2g)
        txtSpurHubProjection2g.IsReadOnly = False
        txtSpurHubProjection2g.Text = ""
        txtSpurHubProjection2g.Top = columnY
        txtSpurHubProjection2g.Left = leftInput2
        txtSpurHubProjection2g.Width = defaultWidth
        txtSpurHubProjection2g.Height = defaultHeight

        With txtSpurHubProjection2g
            .Components.Add(DefaultGTX.objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Hub_2nd_Side_Projection"

        End With

        columnY = columnY + columnSpacingY

        ' Chamfer row for the second side.
        Dim txtSpurHubChamfer2p As New TextBoxKC
        colSpurExpHub.Add(txtSpurHubChamfer2p)
        txtSpurHubChamfer2p.IsReadOnly = False
        txtSpurHubChamfer2p.Text = ""
        txtSpurHubChamfer2p.Top = columnY
        txtSpurHubChamfer2p.Left = leftInput1
        txtSpurHubChamfer2p.Width = defaultWidth
        txtSpurHubChamfer2p.Height = defaultHeight

        With txtSpurHubChamfer2p
            .Components.Add(DefaultGTX.objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Hub_2nd_Side_Chamfer"

        End With

        Dim lblSpurHubChamfer2p As New LabelKC
        colSpurExpHub.Add(lblSpurHubChamfer2p)
        lblSpurHubChamfer2p.Text = objOptions.Language.Hub_Chamfer_2nd.ToString & ":"
        lblSpurHubChamfer2p.PropertyName = "Hub_Chamfer_2nd"
        lblSpurHubChamfer2p.Top = columnY + 3
        lblSpurHubChamfer2p.Left = leftInput1 - leftLabel

        Dim txtSpurHubChamfer2g As New TextBoxKC
        colSpurExpHub.Add(txtSpurHubChamfer2g)
        txtSpurHubChamfer2g.IsReadOnly = False
        txtSpurHubChamfer2g.Text = ""
        txtSpurHubChamfer2g.Top = columnY
        txtSpurHubChamfer2g.Left = leftInput2
        txtSpurHubChamfer2g.Width = defaultWidth
        txtSpurHubChamfer2g.Height = defaultHeight

        With txtSpurHubChamfer2g
            .Components.Add(DefaultGTX.objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Hub_2nd_Side_Chamfer"

        End With

        ' A third 10-pixel gap separates the hub dimensions from the keyway and bushing controls.
        columnY = columnY + columnSpacingY
        columnY += 10

        ' The combo boxes below are 1.5 times wider, so both columns move a quarter width left.
        ' The gear column returns to its position before the earlier spread, while the pinion
        ' column sits half a width left of its starting point.
        leftInput1 = leftInput1 - defaultWidth / 4
        leftInput2 = leftInput2 - defaultWidth / 4
        ' Shrinking leftLabel by the same quarter keeps leftInput1 - leftLabel unchanged. The
        ' keyway labels therefore still line up with the text-box labels above.
        leftLabel = leftLabel - defaultWidth / 4


        ' The combo boxes have no default selection set here. They are only filled with choices
        ' and linked to the pinion object.
        Dim cboSpurKeywayp As New ComboBoxKC
        colSpurExpHub.Add(cboSpurKeywayp)

        With cboSpurKeywayp
            .Left = leftInput1
            .Top = columnY
            .Width = defaultWidth * 1.5
            ' The keyway combo boxes are 1.5 times taller than a text box. That is why the row
            ' advance after them adds an extra half height.
            .Height = defaultHeight * 1.5

            ' The list is cleared before filling so it holds exactly the enum's values. Each item
            ' is the boxed enum value itself, in the order Enum.GetValues returns them, which is
            ' ascending by underlying value.
            .Items.Clear()

            For Each seg As Object In System.Enum.GetValues(GetType(HubBore.BoreKeyway))
                cboSpurKeywayp.Items.Add(seg)
            Next

            .Components.Add(DefaultGTX.objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Keyway"

            ' Sets a regular font style on the pinion keyway list.
            .FontStyle = FontStyle.Regular
        End With


        Dim lblSpurKeywayp As New LabelKC
        colSpurExpHub.Add(lblSpurKeywayp)
        lblSpurKeywayp.Text = objOptions.Language.Keyway.ToString & ":"
        lblSpurKeywayp.PropertyName = "Keyway"
        lblSpurKeywayp.Top = columnY + 3
        lblSpurKeywayp.Left = leftInput1 - leftLabel


        ' The gear keyway combo box is filled from the same enum, so both lists offer identical
        ' choices.
        Dim cboSpurKeywayg As New ComboBoxKC
        colSpurExpHub.Add(cboSpurKeywayg)

        With cboSpurKeywayg
            .Left = leftInput2
            .Top = columnY
            .Width = defaultWidth * 1.5
            .Height = defaultHeight * 1.5

            cboSpurKeywayg.Items.Clear()
            For Each seg As Object In System.Enum.GetValues(GetType(HubBore.BoreKeyway))
                cboSpurKeywayg.Items.Add(seg)
            Next

            .Components.Add(DefaultGTX.objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Keyway"

            .FontStyle = FontStyle.Regular
        End With


        ' The half-height added here accounts for the taller combo boxes in the row above. Without
        ' it, the next row would overlap them.
        columnY = columnY + defaultHeight * 0.5
        columnY = columnY + columnSpacingY

        ' This text box is an existing variable rather than a local created here, and it is added
        ' to the collection before being configured.
        colSpurExpHub.Add(txtSpurKeyseatDepthp)
        With txtSpurKeyseatDepthp
            ' Keyseat depth is read-only, unlike the dimension rows above. The user cannot type
            ' into it.
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = leftInput1
            ' Width 1.5 times the default, matching the combo boxes above.
            .Width = defaultWidth * 1.5
            .Height = defaultHeight

            .Components.Add(DefaultGTX.objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Keyseat_Depth"
        End With

        Dim lblSpurKeywayDepthp As New LabelKC
        colSpurExpHub.Add(lblSpurKeywayDepthp)
        lblSpurKeywayDepthp.Text = objOptions.Language.Keyway_Depth.ToString & ":"
        lblSpurKeywayDepthp.PropertyName = "Keyway_Depth"
        lblSpurKeywayDepthp.Top = columnY + 3
        lblSpurKeywayDepthp.Left = leftInput1 - leftLabel

        ' The gear keyseat depth box is the mirror of the pinion one, again read-only and linked
        ' to objSpurGear2.
        colSpurExpHub.Add(txtSpurKeyseatDepthg)
        With txtSpurKeyseatDepthg
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = leftInput2
            .Width = defaultWidth * 1.5
            .Height = defaultHeight

            .Components.Add(DefaultGTX.objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Keyseat_Depth"
        End With

        columnY = columnY + columnSpacingY


        ' The keyseat width row follows the same read-only pattern as the depth row.
        colSpurExpHub.Add(txtSpurKeyseatWidthp)
        With txtSpurKeyseatWidthp
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = leftInput1
            .Width = defaultWidth * 1.5
            .Height = defaultHeight

            .Components.Add(DefaultGTX.objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Keyseat_Width"
        End With

        Dim lblSpurKeyWidthp As New LabelKC
        colSpurExpHub.Add(lblSpurKeyWidthp)
        lblSpurKeyWidthp.Text = objOptions.Language.Keyway_Width.ToString & ":"
        lblSpurKeyWidthp.PropertyName = "Keyway_Width"
        lblSpurKeyWidthp.Top = columnY + 3
        lblSpurKeyWidthp.Left = leftInput1 - leftLabel

        ' Gear-side keyseat width.
        colSpurExpHub.Add(txtSpurKeyseatWidthg)
        With txtSpurKeyseatWidthg
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = leftInput2
            .Width = defaultWidth * 1.5
            .Height = defaultHeight

            .Components.Add(DefaultGTX.objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Keyseat_Width"
        End With

        columnY = columnY + columnSpacingY

        ' The keyway position combo boxes use standard height. No extra half-height is added after
        ' this row.
        Dim cboSpurKeywayPosp As New ComboBoxKC
        colSpurExpHub.Add(cboSpurKeywayPosp)

        With cboSpurKeywayPosp
            .Left = leftInput1
            .Top = columnY
            .Width = defaultWidth * 1.5
            .Height = defaultHeight
            .Items.Clear()
            ' The choices come from the KeywayPos enum rather than a nested HubBore type.
            For Each seg As Object In System.Enum.GetValues(GetType(KeywayPos))
                cboSpurKeywayPosp.Items.Add(seg)
            Next

            .Components.Add(DefaultGTX.objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Keyway_Position"

            .FontStyle = FontStyle.Regular
        End With

        Dim lblSpurKeywayPosp As New LabelKC
        colSpurExpHub.Add(lblSpurKeywayPosp)
        lblSpurKeywayPosp.Text = objOptions.Language.Keyway_Position.ToString & ":"
        lblSpurKeywayPosp.PropertyName = "Keyway_Position"
        lblSpurKeywayPosp.Top = columnY + 3
        lblSpurKeywayPosp.Left = leftInput1 - leftLabel


        ' The gear-side position list mirrors the pinion one.
        Dim cboSpurKeywayPosg As New ComboBoxKC
        colSpurExpHub.Add(cboSpurKeywayPosg)

        With cboSpurKeywayPosg
            .Left = leftInput2
            .Top = columnY
            .Width = defaultWidth * 1.5
            .Height = defaultHeight
            .Items.Clear()
            For Each seg As Object In System.Enum.GetValues(GetType(KeywayPos))
                cboSpurKeywayPosg.Items.Add(seg)
            Next

            .Components.Add(DefaultGTX.objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Keyway_Position"

            .FontStyle = FontStyle.Regular
        End With

        columnY = columnY + columnSpacingY


        ' The bushing-side combo boxes are tall again, at 1.5 times the default height, and are
        ' filled from HubBore.BushingSide.
        Dim cboSpurMntingBushingSidep As New ComboBoxKC
        colSpurExpHub.Add(cboSpurMntingBushingSidep)

        With cboSpurMntingBushingSidep
            .Left = leftInput1
            .Top = columnY
            .Width = defaultWidth * 1.5
            .Height = defaultHeight * 1.5
            .Items.Clear()
            For Each seg As Object In System.Enum.GetValues(GetType(HubBore.BushingSide))
                cboSpurMntingBushingSidep.Items.Add(seg)
            Next

            .Components.Add(DefaultGTX.objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Mounting_Bushing_Side"

            .FontStyle = FontStyle.Regular
        End With

        Dim lblSpurKeywayBushSidep As New LabelKC
        colSpurExpHub.Add(lblSpurKeywayBushSidep)
        lblSpurKeywayBushSidep.Text = objOptions.Language.Bushing_Side.ToString & ":"
        lblSpurKeywayBushSidep.PropertyName = "Bushing_Side"
        lblSpurKeywayBushSidep.Top = columnY + 3
        lblSpurKeywayBushSidep.Left = leftInput1 - leftLabel


        ' The gear-side bushing list mirrors the pinion one.
        Dim cboSpurMntingBushingSideg As New ComboBoxKC
        colSpurExpHub.Add(cboSpurMntingBushingSideg)

        With cboSpurMntingBushingSideg
            .Left = leftInput2
            .Top = columnY
            .Width = defaultWidth * 1.5
            .Height = defaultHeight * 1.5
            .Items.Clear()
            For Each seg As Object In System.Enum.GetValues(GetType(HubBore.BushingSide))
                cboSpurMntingBushingSideg.Items.Add(seg)
            Next

            .Components.Add(DefaultGTX.objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Mounting_Bushing_Side"

            .FontStyle = FontStyle.Regular
        End With

        ' Another half-height compensation for the taller bushing-side combo boxes, as after the
        ' keyway row.
        columnY = columnY + defaultHeight * 0.5
        columnY = columnY + columnSpacingY

        ' The taper-bushing choices break the two-column pattern. The pinion and the gear each get
        ' a full row of their own, with their own label.
        Dim lblSpurTaperBushingP As New LabelKC
        colSpurExpHub.Add(lblSpurTaperBushingP)
        lblSpurTaperBushingP.Text = objOptions.Language.Taper_Bushing_Pinion.ToString & ":"
        lblSpurTaperBushingP.PropertyName = "Taper_Bushing_Pinion"
        lblSpurTaperBushingP.Top = columnY + 3
        lblSpurTaperBushingP.Left = leftInput1 - leftLabel

        Dim cboSpurTaperBushingP As New ComboBoxKC
        colSpurExpHub.Add(cboSpurTaperBushingP)

        With cboSpurTaperBushingP
            .Left = leftInput1
            .Top = columnY
            ' The list spans both columns, including the gap between them. For example, a
            ' defaultWidth of 80 and a columnSpacingX of 120 give 2 * 80 + 120 = 280.
            .Width = defaultWidth * 2 + columnSpacingX
            .Height = defaultHeight
            .Items.Clear()
            ' Choices come from Bushing.MountingStyle and are linked to the pinion object.
            For Each seg As Object In System.Enum.GetValues(GetType(Bushing.MountingStyle))
                cboSpurTaperBushingP.Items.Add(seg)
            Next

            .Components.Add(DefaultGTX.objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Mounting_Split_Taper_Bushing"

            .FontStyle = FontStyle.Regular
        End With


        ' The gear's taper-bushing row goes on the next line instead of beside the pinion's.
        columnY = columnY + columnSpacingY

        Dim lblSpurTaperBushingG As New LabelKC
        colSpurExpHub.Add(lblSpurTaperBushingG)
        lblSpurTaperBushingG.Text = objOptions.Language.Taper_Bushing_Gear.ToString & ":"
        lblSpurTaperBushingG.PropertyName = "Taper_Bushing_Gear"
        lblSpurTaperBushingG.Top = columnY + 3
        lblSpurTaperBushingG.Left = leftInput1 - leftLabel

        Dim cboSpurTaperBushingG As New ComboBoxKC
        colSpurExpHub.Add(cboSpurTaperBushingG)

        ' Starts at leftInput1 like the pinion row, so the two lists stack directly above each
        ' other.
        With cboSpurTaperBushingG
            .Left = leftInput1
            .Top = columnY
            .Width = defaultWidth * 2 + columnSpacingX
            .Height = defaultHeight
            .Items.Clear()
            For Each seg As Object In System.Enum.GetValues(GetType(Bushing.MountingStyle))
                cboSpurTaperBushingG.Items.Add(seg)
            Next

            .Components.Add(DefaultGTX.objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Mounting_Split_Taper_Bushing"

            .FontStyle = FontStyle.Regular
        End With

        ' The final advance leaves the shared columnY one row below the last control.
        columnY = columnY + columnSpacingY

    End Sub

End Module
