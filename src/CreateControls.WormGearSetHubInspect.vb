' Builds the expanded-view controls for a worm gear set's hub mounting page and its inspection
' page, creating labels, text boxes and combo boxes in code and placing them on a grid of computed
' coordinates. Each sub adds every control it places to one collection, colWormGearsExpHub or
' colWormGearsExpInspect, and gives it a PropertyName. Input controls also get
' DefaultGTX.objWorm01 in their Components. Caption text is read from
' Default1.objOptions.Language, so it reflects the language loaded before the call. The shared
' columnY holds the vertical position, and each sub resets it at its start and advances it row by
' row, so the two subs can run in either order. Horizontal positions come from intFormWidthWGSHub,
' intFormWidthWGSInspect, defaultWidth, defaultHeight and columnSpacingX, which must be set before
' either sub runs.
Partial Module CreateControls

    ''' <summary>
    ''' Lays out two columns: the wheel column at intLeft2 and the worm column at intLeft, with each
    ''' row's caption to the left of the wheel column at intLeft2 - intOffset. The bore and bore
    ''' chamfer rows fill both columns and the six hub side rows fill only the wheel column. Keyway
    ''' combos, read-only keyseat results, keyway position, bushing side and taper bushing selectors
    ''' follow. The sub returns nothing; its result is the filled colWormGearsExpHub, with columnY
    ''' left one row below the last control.
    ''' </summary>
    Public Sub CreateControlsWormGearSetHub()
        ' These are Int16 positions. Any expression using / yields a Double, and assigning it here
        ' rounds to the nearest whole number, with halves going to the even neighbour, so 22.5
        ' becomes 22 and 23.5 becomes 24. A result beyond 32767 raises an OverflowException.
        Dim intLeft As Int16
        Dim intLeft2 As Int16
        Dim intOffset As Int16

        Dim lblWGSHubTitle As New LabelKC
        colWormGearsExpHub.Add(lblWGSHubTitle)
        lblWGSHubTitle.Text = Default1.objOptions.Language.HUB_MOUNTING.ToString
        lblWGSHubTitle.PropertyName = "HUB_MOUNTING"
        ' The title's Left is entry 1 of intFormWidthWGSHub, plus half the difference between
        ' entries 2 and 0, plus 30. For example, entries 0, 1 and 2 of 0, 500 and 1100 give 500 +
        ' 550 + 30 = 1080.
        lblWGSHubTitle.Left = intFormWidthWGSHub(1) + (intFormWidthWGSHub(2) - intFormWidthWGSHub(0)) / 2 + 30
        lblWGSHubTitle.Top = 40
        lblWGSHubTitle.FontSize = 16
        lblWGSHubTitle.Text_Alignment = TextAlignment.Center
        lblWGSHubTitle.VisibleEnabledOnExpandedOnly = True

        ' intOffset is the distance from the wheel column back to its caption, 130 + defaultWidth
        ' / 2, which is 170 when defaultWidth is 80. The worm column starts columnSpacingX to the
        ' right of the wheel column.
        intOffset = 130 + defaultWidth / 2
        intLeft2 = intFormWidthWGSHub(1) + intOffset
        intLeft = intLeft2 + columnSpacingX
        columnY = 80

        ' Moves each column a quarter box width outward, widening the gap between them by half a
        ' width. Captions still subtract intOffset, so they move left with the wheel column: with
        ' defaultWidth 80 and intLeft2 600, intLeft2 becomes 580 and captions sit at 410.
        intLeft2 -= defaultWidth / 4
        intLeft += defaultWidth / 4

        Dim lblWGSHubWheel As New LabelKC
        colWormGearsExpHub.Add(lblWGSHubWheel)
        lblWGSHubWheel.Text = Default1.objOptions.Language.WHEEL.ToString
        lblWGSHubWheel.PropertyName = "WHEEL"
        ' Each column header is placed at the horizontal middle of its column's defaultWidth box,
        ' with centre alignment set.
        lblWGSHubWheel.Left = intLeft2 + defaultWidth / 2
        lblWGSHubWheel.Top = columnY
        lblWGSHubWheel.FontSize = 14
        lblWGSHubWheel.Text_Alignment = TextAlignment.Center

        Dim lblWGSHubWorm As New LabelKC
        colWormGearsExpHub.Add(lblWGSHubWorm)
        lblWGSHubWorm.Text = Default1.objOptions.Language.WORM.ToString
        lblWGSHubWorm.PropertyName = "WORM"
        lblWGSHubWorm.FontSize = 14
        lblWGSHubWorm.Left = intLeft + defaultWidth / 2
        lblWGSHubWorm.Top = columnY
        lblWGSHubWorm.Text_Alignment = TextAlignment.Center

        ' Rows are stacked by advancing columnY once, after all of a row's controls are placed, so
        ' every control in a row shares one Top.
        columnY += columnSpacingY

        '1
        Dim txtWGSHubBoreWheel As New TextBoxKC
        ' The box joins colWormGearsExpHub first and is configured afterwards through the same
        ' reference. The wheel and worm boxes of a row differ only in Left and PropertyName, here
        ' Bore against Bore_Worm.
        colWormGearsExpHub.Add(txtWGSHubBoreWheel)
        With txtWGSHubBoreWheel
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft2
            .Width = defaultWidth
            .Height = defaultHeight
            ' Every input box and combo in this sub gets DefaultGTX.objWorm01 in Components and a
            ' PropertyName, and each text box starts empty.
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Bore"
        End With

        Dim lblWGSHubBore As New LabelKC
        colWormGearsExpHub.Add(lblWGSHubBore)
        lblWGSHubBore.Text = Default1.objOptions.Language.Bore_Diameter.ToString & ":"
        lblWGSHubBore.PropertyName = "Bore_Diameter"
        ' A caption sits 3 below the row's columnY, level with the box beside it, and at intLeft2
        ' - intOffset. Its PropertyName is the language key, such as Bore_Diameter, not the box's
        ' PropertyName, such as Bore.
        lblWGSHubBore.Top = columnY + 3
        lblWGSHubBore.Left = intLeft2 - intOffset

        Dim txtWGSHubBoreWorm As New TextBoxKC
        colWormGearsExpHub.Add(txtWGSHubBoreWorm)
        With txtWGSHubBoreWorm
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Bore_Worm"
        End With

        columnY += columnSpacingY

        '2
        Dim txtWGSHubChamferWheel As New TextBoxKC
        colWormGearsExpHub.Add(txtWGSHubChamferWheel)
        With txtWGSHubChamferWheel
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft2
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Bore_Chamfer"
        End With

        Dim lblWGSHubChamfer As New LabelKC
        colWormGearsExpHub.Add(lblWGSHubChamfer)
        lblWGSHubChamfer.Text = Default1.objOptions.Language.Bore_Chamfer.ToString & ":"
        lblWGSHubChamfer.PropertyName = "Bore_Chamfer"
        lblWGSHubChamfer.Top = columnY + 3
        lblWGSHubChamfer.Left = intLeft2 - intOffset

        Dim txtWGSHubChamferWorm As New TextBoxKC
        colWormGearsExpHub.Add(txtWGSHubChamferWorm)
        With txtWGSHubChamferWorm
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Bore_Worm_Chamfer"
        End With

        columnY += columnSpacingY

        ' An extra 10 of vertical space separates the bore group from the first hub side group,
        ' and the same gap follows each hub side group.
        columnY += 10
        '3
        Dim txtWGSHub1DiameterWheel As New TextBoxKC
        ' The six hub side rows have a wheel box only, so intLeft goes unused until the keyway
        ' row.
        colWormGearsExpHub.Add(txtWGSHub1DiameterWheel)
        With txtWGSHub1DiameterWheel
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft2
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Hub_1st_Side_Diameter"
        End With

        Dim lblWGSHub1Diameter As New LabelKC
        colWormGearsExpHub.Add(lblWGSHub1Diameter)
        lblWGSHub1Diameter.Text = Default1.objOptions.Language.Hub_Diameter_1st.ToString & ":"
        lblWGSHub1Diameter.PropertyName = "Hub_Diameter_1st"
        lblWGSHub1Diameter.Top = columnY + 3
        lblWGSHub1Diameter.Left = intLeft2 - intOffset

        columnY += columnSpacingY

        '4
        Dim txtWGSHub1ProjectionWheel As New TextBoxKC
        colWormGearsExpHub.Add(txtWGSHub1ProjectionWheel)
        With txtWGSHub1ProjectionWheel
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft2
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Hub_1st_Side_Projection"
        End With

        Dim lblWGSHub1Projection As New LabelKC
        colWormGearsExpHub.Add(lblWGSHub1Projection)
        lblWGSHub1Projection.Text = Default1.objOptions.Language.Hub_Projection_1st.ToString & ":"
        lblWGSHub1Projection.PropertyName = "Hub_Projection_1st"
        lblWGSHub1Projection.Top = columnY + 3
        lblWGSHub1Projection.Left = intLeft2 - intOffset

        columnY += columnSpacingY

        '5
        Dim txtWGSHub1ChamferWheel As New TextBoxKC
        colWormGearsExpHub.Add(txtWGSHub1ChamferWheel)
        With txtWGSHub1ChamferWheel
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft2
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Hub_1st_Side_Chamfer"
        End With

        Dim lblWGSHub1Chamfer As New LabelKC
        colWormGearsExpHub.Add(lblWGSHub1Chamfer)
        lblWGSHub1Chamfer.Text = Default1.objOptions.Language.Hub_Chamfer_1st.ToString & ":"
        lblWGSHub1Chamfer.PropertyName = "Hub_Chamfer_1st"
        lblWGSHub1Chamfer.Top = columnY + 3
        lblWGSHub1Chamfer.Left = intLeft2 - intOffset

        columnY += columnSpacingY

        columnY += 10
        '6
        Dim txtWGSHub2DiameterWheel As New TextBoxKC
        colWormGearsExpHub.Add(txtWGSHub2DiameterWheel)
        With txtWGSHub2DiameterWheel
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft2
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Hub_2nd_Side_Diameter"
        End With

        Dim lblWGSHub2Diameter As New LabelKC
        colWormGearsExpHub.Add(lblWGSHub2Diameter)
        lblWGSHub2Diameter.Text = Default1.objOptions.Language.Hub_Diameter_2nd.ToString & ":"
        lblWGSHub2Diameter.PropertyName = "Hub_Diameter_2nd"
        lblWGSHub2Diameter.Top = columnY + 3
        lblWGSHub2Diameter.Left = intLeft2 - intOffset

        columnY += columnSpacingY

        '7
        Dim txtWGSHub2ProjectionWheel As New TextBoxKC
        colWormGearsExpHub.Add(txtWGSHub2ProjectionWheel)
        With txtWGSHub2ProjectionWheel
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft2
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Hub_2nd_Side_Projection"
        End With

        Dim lblWGSHub2Projection As New LabelKC
        colWormGearsExpHub.Add(lblWGSHub2Projection)
        lblWGSHub2Projection.Text = Default1.objOptions.Language.Hub_Projection_2nd.ToString & ":"
        lblWGSHub2Projection.PropertyName = "Hub_Projection_2nd"
        lblWGSHub2Projection.Top = columnY + 3
        lblWGSHub2Projection.Left = intLeft2 - intOffset

        columnY += columnSpacingY

        '8
        Dim txtWGSHub2ChamferWheel As New TextBoxKC
        colWormGearsExpHub.Add(txtWGSHub2ChamferWheel)
        With txtWGSHub2ChamferWheel
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft2
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Hub_2nd_Side_Chamfer"
        End With

        Dim lblWGSHub2Chamfer As New LabelKC
        colWormGearsExpHub.Add(lblWGSHub2Chamfer)
        lblWGSHub2Chamfer.Text = Default1.objOptions.Language.Hub_Chamfer_2nd.ToString & ":"
        lblWGSHub2Chamfer.PropertyName = "Hub_Chamfer_2nd"
        lblWGSHub2Chamfer.Top = columnY + 3
        lblWGSHub2Chamfer.Left = intLeft2 - intOffset

        columnY += columnSpacingY

        columnY += 10

        ' The combos that follow are 1.5 times defaultWidth wide, so both columns move a quarter
        ' width left. intOffset shrinks by the same amount, so captions keep their left edge, up
        ' to rounding: with defaultWidth 80 and intLeft2 580, the wheel column becomes 560 and
        ' captions stay at 560 - 150 = 410.
        intLeft2 -= defaultWidth / 4
        intLeft -= defaultWidth / 4
        intOffset -= defaultWidth / 4

        '18
        Dim cmbWGSHubKeywayWheel As New ComboBoxKC
        colWormGearsExpHub.Add(cmbWGSHubKeywayWheel)
        With cmbWGSHubKeywayWheel
            .Left = intLeft2
            .Top = columnY
            .Width = defaultWidth * 1.5
            .Height = defaultHeight * 1.5
            ' The list is cleared and then filled with every HubBore.BoreKeyway value, in the
            ' order [Enum].GetValues returns them, which is sorted by underlying value.
            .Items.Clear()
            For Each iteration As HubBore.BoreKeyway In [Enum].GetValues(GetType(HubBore.BoreKeyway))
                .Items.Add(iteration)
            Next
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Keyway"
            .FontStyle = FontStyle.Regular
        End With

        Dim lblWGSHubKeyway As New LabelKC
        colWormGearsExpHub.Add(lblWGSHubKeyway)
        lblWGSHubKeyway.Text = Default1.objOptions.Language.Keyway.ToString & ":"
        lblWGSHubKeyway.PropertyName = "Keyway"
        lblWGSHubKeyway.Top = columnY + 3
        lblWGSHubKeyway.Left = intLeft2 - intOffset

        Dim cmbWGSHubKeywayWorm As New ComboBoxKC
        colWormGearsExpHub.Add(cmbWGSHubKeywayWorm)
        With cmbWGSHubKeywayWorm
            .Left = intLeft
            .Top = columnY
            .Width = defaultWidth * 1.5
            .Height = defaultHeight * 1.5
            .Items.Clear()
            For Each iteration As HubBore.BoreKeyway In [Enum].GetValues(GetType(HubBore.BoreKeyway))
                .Items.Add(iteration)
            Next
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Keyway_Worm"
            .FontStyle = FontStyle.Regular
        End With

        ' The keyway combos are 1.5 times defaultHeight tall, so this extra half height moves the
        ' next row clear of them before the normal row step.
        columnY += defaultHeight * 0.5
        columnY += columnSpacingY

        '19
        colWormGearsExpHub.Add(txtWGSKeyseatDepthg)
        ' The four keyseat boxes are fields declared outside this sub, not new instances, so these
        ' lines configure existing objects. They are read-only, unlike the inputs above.
        With txtWGSKeyseatDepthg
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = intLeft2
            .Width = defaultWidth * 1.5
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Keyseat_Depth"
        End With

        Dim lblWGSKeyseatDepthg As New LabelKC
        colWormGearsExpHub.Add(lblWGSKeyseatDepthg)
        lblWGSKeyseatDepthg.Text = Default1.objOptions.Language.Keyway_Depth.ToString & ":"
        lblWGSKeyseatDepthg.PropertyName = "Keyway_Depth"
        lblWGSKeyseatDepthg.Top = columnY + 3
        lblWGSKeyseatDepthg.Left = intLeft2 - intOffset

        ' This is the worm's read-only keyseat depth, placed in the worm column at intLeft.
        colWormGearsExpHub.Add(txtWGSKeyseatDepthp)
        With txtWGSKeyseatDepthp
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = intLeft
            .Width = defaultWidth * 1.5
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Keyseat_Depth_Worm"
        End With

        columnY += columnSpacingY

        '20
        colWormGearsExpHub.Add(txtWGSKeyseatWidthg)
        With txtWGSKeyseatWidthg
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = intLeft2
            .Width = defaultWidth * 1.5
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Keyseat_Width"
        End With

        Dim lblWGSKeyseatWidthg As New LabelKC
        colWormGearsExpHub.Add(lblWGSKeyseatWidthg)
        lblWGSKeyseatWidthg.Text = Default1.objOptions.Language.Keyway_Width.ToString & ":"
        lblWGSKeyseatWidthg.PropertyName = "Keyway_Width"
        lblWGSKeyseatWidthg.Top = columnY + 3
        lblWGSKeyseatWidthg.Left = intLeft2 - intOffset

        colWormGearsExpHub.Add(txtWGSKeyseatWidthp)
        With txtWGSKeyseatWidthp
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = intLeft
            .Width = defaultWidth * 1.5
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Keyseat_Width_Worm"
        End With

        columnY += columnSpacingY
        '21
        Dim cmbWGSKWPosp As New ComboBoxKC
        ' Keyway position lists every KeywayPos value and has a wheel-column control only, with no
        ' worm counterpart.
        colWormGearsExpHub.Add(cmbWGSKWPosp)
        With cmbWGSKWPosp
            .Left = intLeft2
            .Top = columnY
            .Width = defaultWidth * 1.5
            .Height = defaultHeight
            .Items.Clear()
            For Each iteration As KeywayPos In [Enum].GetValues(GetType(KeywayPos))
                .Items.Add(iteration)
            Next
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Keyway_Position"
            .FontStyle = FontStyle.Regular
        End With

        Dim lblWGSKWPos As New LabelKC
        colWormGearsExpHub.Add(lblWGSKWPos)
        lblWGSKWPos.Text = Default1.objOptions.Language.Keyway_Position.ToString & ":"
        lblWGSKWPos.PropertyName = "Keyway_Position"
        lblWGSKWPos.Top = columnY + 3
        lblWGSKWPos.Left = intLeft2 - intOffset

        columnY += columnSpacingY

        ' A gap of 5, half the group gaps above, sets the bushing side row apart.
        columnY += 5

        '22
        Dim cmbWGSBushingSideWheel As New ComboBoxKC
        colWormGearsExpHub.Add(cmbWGSBushingSideWheel)
        With cmbWGSBushingSideWheel
            .Left = intLeft2
            .Top = columnY
            .Width = defaultWidth * 1.5
            .Height = defaultHeight
            .Items.Clear()
            ' Holds every HubBore.BushingSide value, filled the same way as the keyway lists.
            For Each iteration As HubBore.BushingSide In [Enum].GetValues(GetType(HubBore.BushingSide))
                .Items.Add(iteration)
            Next
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Mounting_Bushing_Side"
            .FontStyle = FontStyle.Regular
        End With

        Dim lblWGSBushingSideWheel As New LabelKC
        colWormGearsExpHub.Add(lblWGSBushingSideWheel)
        lblWGSBushingSideWheel.Text = Default1.objOptions.Language.Bushing_Side_Wheel.ToString & ":"
        lblWGSBushingSideWheel.PropertyName = "Bushing_Side_Wheel"
        lblWGSBushingSideWheel.Top = columnY + 3
        lblWGSBushingSideWheel.Left = intLeft2 - intOffset

        columnY += columnSpacingY

        columnY += 5

        '24
        Dim lblWGSmshstb As New LabelKC
        colWormGearsExpHub.Add(lblWGSmshstb)
        lblWGSmshstb.Text = Default1.objOptions.Language.Taper_Bushing_Wheel.ToString & ":"
        lblWGSmshstb.PropertyName = "Taper_Bushing_Wheel"
        lblWGSmshstb.Top = columnY + 3
        lblWGSmshstb.Left = intLeft2 - intOffset

        Dim cmbWGSmshstb As New ComboBoxKC
        colWormGearsExpHub.Add(cmbWGSmshstb)
        With cmbWGSmshstb
            .Left = intLeft2
            .Top = columnY
            ' The taper bushing combo is defaultWidth * 2 + columnSpacingX wide, starting at the
            ' wheel column's left edge. With defaultWidth 80 and columnSpacingX 100 it is 260
            ' wide.
            .Width = defaultWidth * 2 + columnSpacingX
            .Height = defaultHeight
            .Items.Clear()
            For Each iteration As Bushing.MountingStyle In [Enum].GetValues(GetType(Bushing.MountingStyle))
                .Items.Add(iteration)
            Next
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Mounting_Split_Taper_Bushing"
            .FontStyle = FontStyle.Regular
        End With

        ' This last step leaves columnY one row below the taper bushing combo.
        columnY += columnSpacingY


    End Sub

    ''' <summary>
    ''' Builds the inspection page in one column at intLeft2. A worm section has an editable pin
    ''' diameter and a read-only measurement over 3 pins. A wheel section follows with an editable
    ''' ball diameter and a read-only measurement over 2 balls. Every control is added to
    ''' colWormGearsExpInspect in creation order.
    ''' </summary>
    Public Sub CreateControlsWormGearSetInspect()
        Dim intLeft As Int16
        Dim intLeft2 As Int16

        Dim lblWGSInspectTitle As New LabelKC
        colWormGearsExpInspect.Add(lblWGSInspectTitle)
        lblWGSInspectTitle.Text = Default1.objOptions.Language.Single_Enveloping_Worm.ToString
        lblWGSInspectTitle.PropertyName = "Single_Enveloping_Worm"
        ' The title's Left is entry 1 of intFormWidthWGSInspect, plus half the span from entry 1
        ' to entry 2, minus 10. Entries of 400 and 1000 give 400 + 300 - 10 = 690, and the second
        ' title reuses that Left 20 lower.
        lblWGSInspectTitle.Left = intFormWidthWGSInspect(1) + (intFormWidthWGSInspect(2) - intFormWidthWGSInspect(1)) / 2 - 10
        lblWGSInspectTitle.Top = 40
        lblWGSInspectTitle.FontSize = 16
        lblWGSInspectTitle.Text_Alignment = TextAlignment.Center
        lblWGSInspectTitle.VisibleEnabledOnExpandedOnly = True
        Dim lblWGSInspectTitle2 As New LabelKC
        colWormGearsExpInspect.Add(lblWGSInspectTitle2)
        lblWGSInspectTitle2.Text = Default1.objOptions.Language.Measurement_Over_3_Pins.ToString
        lblWGSInspectTitle2.PropertyName = "Measurement_Over_3_Pins"
        lblWGSInspectTitle2.Left = intFormWidthWGSInspect(1) + (intFormWidthWGSInspect(2) - intFormWidthWGSInspect(1)) / 2 - 10
        lblWGSInspectTitle2.Top = 60
        lblWGSInspectTitle2.FontSize = 16
        lblWGSInspectTitle2.Text_Alignment = TextAlignment.Center
        lblWGSInspectTitle2.VisibleEnabledOnExpandedOnly = True

        ' Here intLeft is a fixed indent of 120, not a column position. The box column sits 120
        ' right of entry 1, and captions are measured back from it.
        intLeft = 120
        intLeft2 = intFormWidthWGSInspect(1) + intLeft + 0

        columnY = 100

        '1
        Dim lblWormPinDiameter As New LabelKC
        colWormGearsExpInspect.Add(lblWormPinDiameter)
        lblWormPinDiameter.Text = Default1.objOptions.Language.Pin_Diameter.ToString & ":"
        lblWormPinDiameter.PropertyName = "Pin_Diameter"
        ' The pin and ball diameter captions sit 10 left of entry 1 at columnY itself. The result
        ' captions sit at entry 1, 3 lower.
        lblWormPinDiameter.Left = intLeft2 - intLeft - 10
        lblWormPinDiameter.Top = columnY
        lblWormPinDiameter.Text_Alignment = TextAlignment.Left

        Dim txtWormPinDiameter As New TextBoxKC
        colWormGearsExpInspect.Add(txtWormPinDiameter)
        With txtWormPinDiameter
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft2
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Pin_Diameter"
        End With

        ' Two row steps leave one empty row between the input and its result.
        columnY += columnSpacingY

        columnY += columnSpacingY

        '2
        Dim lblWormOver3Pins As New LabelKC
        colWormGearsExpInspect.Add(lblWormOver3Pins)
        lblWormOver3Pins.Text = Default1.objOptions.Language.Over_3_Pins.ToString & ":"
        lblWormOver3Pins.PropertyName = "Over_3_Pins"
        lblWormOver3Pins.Top = columnY + 3
        lblWormOver3Pins.Left = intLeft2 - intLeft

        Dim txtWormOver3Pins As New TextBoxKC
        colWormGearsExpInspect.Add(txtWormOver3Pins)
        With txtWormOver3Pins
            ' The result box is read-only. Its PropertyName, Worm_Measurement_Over_3_Pins, differs
            ' from its caption's key, Over_3_Pins.
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = intLeft2
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Worm_Measurement_Over_3_Pins"
        End With

        columnY += columnSpacingY

        ' Four row steps in all leave space before the wheel heading. That heading's Top follows
        ' columnY, while the worm headings use the fixed values 40 and 60.
        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        Dim lblWGSInspectTitle3 As New LabelKC
        colWormGearsExpInspect.Add(lblWGSInspectTitle3)
        lblWGSInspectTitle3.Text = Default1.objOptions.Language.Wheel_Measurement.ToString
        lblWGSInspectTitle3.PropertyName = "Wheel_Measurement"
        lblWGSInspectTitle3.Left = intFormWidthWGSInspect(1) + (intFormWidthWGSInspect(2) - intFormWidthWGSInspect(1)) / 2 - 10
        lblWGSInspectTitle3.Top = columnY
        lblWGSInspectTitle3.FontSize = 16
        lblWGSInspectTitle3.Text_Alignment = TextAlignment.Center
        lblWGSInspectTitle3.VisibleEnabledOnExpandedOnly = True
        Dim lblWGSInspectTitle4 As New LabelKC
        colWormGearsExpInspect.Add(lblWGSInspectTitle4)
        lblWGSInspectTitle4.Text = Default1.objOptions.Language.Over_2_Balls.ToString
        lblWGSInspectTitle4.PropertyName = "Over_2_Balls"
        lblWGSInspectTitle4.Left = intFormWidthWGSInspect(1) + (intFormWidthWGSInspect(2) - intFormWidthWGSInspect(1)) / 2 - 10
        ' The sub-heading sits 20 below its heading, the same spacing as the worm section's 40 and
        ' 60.
        lblWGSInspectTitle4.Top = columnY + 20
        lblWGSInspectTitle4.FontSize = 16
        lblWGSInspectTitle4.Text_Alignment = TextAlignment.Center
        lblWGSInspectTitle4.VisibleEnabledOnExpandedOnly = True

        ' Three row steps move below the two headings before the ball diameter row.
        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY
        '1
        Dim lblWheelBallDiameter As New LabelKC
        colWormGearsExpInspect.Add(lblWheelBallDiameter)
        lblWheelBallDiameter.Text = Default1.objOptions.Language.Ball_Diameter.ToString & ":"
        lblWheelBallDiameter.PropertyName = "Ball_Diameter"
        lblWheelBallDiameter.Left = intLeft2 - intLeft - 10
        lblWheelBallDiameter.Top = columnY
        lblWheelBallDiameter.Text_Alignment = TextAlignment.Left

        Dim txtWheelBallDiameter As New TextBoxKC
        colWormGearsExpInspect.Add(txtWheelBallDiameter)
        With txtWheelBallDiameter
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft2
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Ball_Diameter"
        End With

        columnY += columnSpacingY

        columnY += columnSpacingY

        '2
        Dim lblWormOver2Balls As New LabelKC
        ' The caption reuses the sub-heading's Over_2_Balls language key, with a colon added.
        colWormGearsExpInspect.Add(lblWormOver2Balls)
        lblWormOver2Balls.Text = Default1.objOptions.Language.Over_2_Balls.ToString & ":"
        lblWormOver2Balls.PropertyName = "Over_2_Balls"
        lblWormOver2Balls.Top = columnY + 3
        lblWormOver2Balls.Left = intLeft2 - intLeft

        Dim txtWormOver2Balls As New TextBoxKC
        colWormGearsExpInspect.Add(txtWormOver2Balls)
        With txtWormOver2Balls
            ' The result is read-only, like the worm result, and its PropertyName is
            ' Measurement_Over_Balls_Wheel.
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = intLeft2
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objWorm01)
            .PropertyName = "Measurement_Over_Balls_Wheel"
        End With
        columnY += columnSpacingY

        ' columnY ends two rows below the last box.
        columnY += columnSpacingY

    End Sub

End Module
