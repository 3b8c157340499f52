' Builds the controls for two bevel-gear panels, hub mounting and inspection. Each method creates
' labels, text boxes and combo boxes, positions them and appends them to colBevelExpHub or
' colBevelExpInspect. Pinion inputs get objBevel01 in their Components list and
' PinionGearBoth.Pinion; gear inputs get objBevel02 and PinionGearBoth.Gear. Every input also
' carries a PropertyName. Every label reads its text once, at creation, from the
' objOptions.Language member with the same name as its PropertyName. The shared columnY is reset
' at the start of each method and advanced row by row, so the two methods can be called in either
' order.
Partial Module CreateControls

    ''' <summary>
    ''' Fills colBevelExpHub in screen order: a centred title, PINION and GEAR headings, five rows
    ''' of editable text boxes (bore, bore chamfer, hub diameter, projection and chamfer), a keyway
    ''' combo row, read-only keyseat depth and width rows, keyway position and bushing side combo
    ''' rows, then one wide taper-bushing combo row per side. In each two-column row the pinion box
    ''' is added first, then the row label, then the gear box, so the collection interleaves pinion,
    ''' label and gear.
    ''' </summary>
    Public Sub CreateControlsBevelHub()
        Dim LabelKC1 As New LabelKC
        colBevelExpHub.Add(LabelKC1)
        LabelKC1.Text = objOptions.Language.HUB_MOUNTING.ToString
        LabelKC1.PropertyName = "HUB_MOUNTING"
        ' The title's Left is intFormWidthStandard(1) plus half of the span from element 0 to
        ' element 2, plus 30. The sum is a Double, and CShort rounds it to the nearest whole
        ' value, so an odd span gives a half-unit result that rounds to even.
        LabelKC1.Left = CShort(intFormWidthStandard(1) + (intFormWidthStandard(2) - intFormWidthStandard(0)) / 2 + 30)
        LabelKC1.Top = 40
        LabelKC1.FontSize = 16
        LabelKC1.Text_Alignment = TextAlignment.Center
        LabelKC1.VisibleEnabledOnExpandedOnly = True
        ' column2X is how far each row label sits left of the pinion column, because labels use
        ' Left = columnAX - column2X. With a defaultWidth of 100 it is 150.
        Dim column2X As Short = CShort(100 + (defaultWidth / 2))
        Dim columnAX As Short = intFormWidthStandard(1) + column2X
        Dim columnBX As Short = columnAX + columnSpacingX
        columnY = 80
        ' These two lines spread the columns apart symmetrically. The pinion column moves left by
        ' defaultWidth/4 and the gear column moves right by the same amount, so the gap grows from
        ' columnSpacingX to columnSpacingX + defaultWidth/2. With defaultWidth 100 and
        ' columnSpacingX 150, columnAX goes from W1+150 to W1+125, columnBX goes from W1+300 to
        ' W1+325, and the row labels land at W1-25.
        columnAX = CShort(columnAX - (defaultWidth / 4))
        columnBX = CShort(columnBX + (defaultWidth / 4))
        Dim LabelKC2 As New LabelKC
        colBevelExpHub.Add(LabelKC2)
        LabelKC2.Text = objOptions.Language.PINION.ToString
        LabelKC2.PropertyName = "PINION"
        ' Each heading is offset by half a box width from its column and is centre-aligned, so it
        ' sits over the middle of the boxes below it.
        LabelKC2.Left = CShort(columnAX + defaultWidth / 2)
        LabelKC2.Top = columnY
        LabelKC2.FontSize = 14
        LabelKC2.Text_Alignment = TextAlignment.Center
        Dim LabelKC3 As New LabelKC
        colBevelExpHub.Add(LabelKC3)
        LabelKC3.Text = objOptions.Language.GEAR.ToString
        LabelKC3.PropertyName = "GEAR"
        LabelKC3.FontSize = 14
        LabelKC3.Left = CShort(columnBX + defaultWidth / 2)
        LabelKC3.Top = columnY
        LabelKC3.Text_Alignment = TextAlignment.Center
        '----------------------------------------------------------
        columnY = columnY + columnSpacingY
        Dim TextBoxKC1 As New TextBoxKC
        colBevelExpHub.Add(TextBoxKC1)
        ' The hub inputs are editable and start empty. Their values come from whatever reads the
        ' PropertyName and the objBevel component attached below.
        TextBoxKC1.IsReadOnly = False
        TextBoxKC1.Text = ""
        TextBoxKC1.Top = columnY
        TextBoxKC1.Left = columnAX
        TextBoxKC1.Width = defaultWidth
        TextBoxKC1.Height = defaultHeight
        With TextBoxKC1
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            ' The pinion and gear boxes share the PropertyName "Bore" and differ only in
            ' ForPinionGearBoth and in the component they hold. The label uses "Bore_Diameter", so
            ' input names and label names are separate keys.
            .PropertyName = "Bore"
        End With
        '----
        Dim LabelKC4 As New LabelKC
        colBevelExpHub.Add(LabelKC4)
        LabelKC4.Text = objOptions.Language.Bore_Diameter.ToString & ":"
        LabelKC4.PropertyName = "Bore_Diameter"
        LabelKC4.Top = columnY + 3
        ' Every label in this method uses the same Left, columnAX - column2X, so all row captions
        ' line up in one column to the left of the pinion inputs.
        LabelKC4.Left = columnAX - column2X
        '----
        Dim TextBoxKC2 As New TextBoxKC
        colBevelExpHub.Add(TextBoxKC2)
        TextBoxKC2.IsReadOnly = False
        TextBoxKC2.Text = ""
        TextBoxKC2.Top = columnY
        TextBoxKC2.Left = columnBX
        TextBoxKC2.Width = defaultWidth
        TextBoxKC2.Height = defaultHeight
        With TextBoxKC2
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Bore"
        End With
        columnY = columnY + columnSpacingY
        '----------------------------------------------------------
        Dim TextBoxKC3 As New TextBoxKC
        colBevelExpHub.Add(TextBoxKC3)
        TextBoxKC3.IsReadOnly = False
        TextBoxKC3.Text = ""
        TextBoxKC3.Top = columnY
        TextBoxKC3.Left = columnAX
        TextBoxKC3.Width = defaultWidth
        TextBoxKC3.Height = defaultHeight
        With TextBoxKC3
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Bore_Chamfer"
        End With
        '----
        Dim LabelKC5 As New LabelKC
        colBevelExpHub.Add(LabelKC5)
        LabelKC5.Text = objOptions.Language.Bore_Chamfer.ToString & ":"
        LabelKC5.PropertyName = "Bore_Chamfer"
        LabelKC5.Top = columnY + 3
        LabelKC5.Left = columnAX - column2X
        '----
        Dim TextBoxKC4 As New TextBoxKC
        colBevelExpHub.Add(TextBoxKC4)
        TextBoxKC4.IsReadOnly = False
        TextBoxKC4.Text = ""
        TextBoxKC4.Top = columnY
        TextBoxKC4.Left = columnBX
        TextBoxKC4.Width = defaultWidth
        TextBoxKC4.Height = defaultHeight
        With TextBoxKC4
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Bore_Chamfer"
        End With
        'Adding white space----------------------------------------------------
        columnY = columnY + columnSpacingY
        ' An extra 10 units of vertical space separates the bore rows from the hub rows, on top of
        ' the normal row step.
        columnY = columnY + 10
        '---------------------------------------------------------------------
        Dim TextBoxKC5 As New TextBoxKC
        colBevelExpHub.Add(TextBoxKC5)
        TextBoxKC5.IsReadOnly = False
        TextBoxKC5.Text = ""
        TextBoxKC5.Top = columnY
        TextBoxKC5.Left = columnAX
        TextBoxKC5.Width = defaultWidth
        TextBoxKC5.Height = defaultHeight
        With TextBoxKC5
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            ' The editable hub rows use the Hub_1st_Side_ properties, while their labels use the
            ' shorter Hub_Diameter, Hub_Projection and Hub_Chamfer language keys.
            .PropertyName = "Hub_1st_Side_Diameter"
        End With
        '----
        Dim LabelKC6 As New LabelKC
        colBevelExpHub.Add(LabelKC6)
        LabelKC6.Text = objOptions.Language.Hub_Diameter.ToString & ":"
        LabelKC6.PropertyName = "Hub_Diameter"
        LabelKC6.Top = columnY + 3
        LabelKC6.Left = columnAX - column2X
        '----
        Dim TextBoxKC6 As New TextBoxKC
        colBevelExpHub.Add(TextBoxKC6)
        TextBoxKC6.IsReadOnly = False
        TextBoxKC6.Text = ""
        TextBoxKC6.Top = columnY
        TextBoxKC6.Left = columnBX
        TextBoxKC6.Width = defaultWidth
        TextBoxKC6.Height = defaultHeight
        With TextBoxKC6
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Hub_1st_Side_Diameter"
        End With
        columnY = columnY + columnSpacingY
        '---------------------------------------------------------------------
        Dim TextBoxKC7 As New TextBoxKC
        colBevelExpHub.Add(TextBoxKC7)
        TextBoxKC7.IsReadOnly = False
        TextBoxKC7.Text = ""
        TextBoxKC7.Top = columnY
        TextBoxKC7.Left = columnAX
        TextBoxKC7.Width = defaultWidth
        TextBoxKC7.Height = defaultHeight
        With TextBoxKC7
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Hub_1st_Side_Projection"
        End With
        '----
        Dim LabelKC7 As New LabelKC
        colBevelExpHub.Add(LabelKC7)
        LabelKC7.Text = objOptions.Language.Hub_Projection.ToString & ":"
        LabelKC7.PropertyName = "Hub_Projection"
        LabelKC7.Top = columnY + 3
        LabelKC7.Left = columnAX - column2X
        '----
        Dim TextBoxKC8 As New TextBoxKC
        colBevelExpHub.Add(TextBoxKC8)
        TextBoxKC8.IsReadOnly = False
        TextBoxKC8.Text = ""
        TextBoxKC8.Top = columnY
        TextBoxKC8.Left = columnBX
        TextBoxKC8.Width = defaultWidth
        TextBoxKC8.Height = defaultHeight
        With TextBoxKC8
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Hub_1st_Side_Projection"
        End With
        columnY = columnY + columnSpacingY
        '---------------------------------------------------------------------
        Dim TextBoxKC9 As New TextBoxKC
        colBevelExpHub.Add(TextBoxKC9)
        TextBoxKC9.IsReadOnly = False
        TextBoxKC9.Text = ""
        TextBoxKC9.Top = columnY
        TextBoxKC9.Left = columnAX
        TextBoxKC9.Width = defaultWidth
        TextBoxKC9.Height = defaultHeight
        With TextBoxKC9
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Hub_1st_Side_Chamfer"
        End With
        '----
        Dim LabelKC8 As New LabelKC
        colBevelExpHub.Add(LabelKC8)
        LabelKC8.Text = objOptions.Language.Hub_Chamfer.ToString & ":"
        LabelKC8.PropertyName = "Hub_Chamfer"
        LabelKC8.Top = columnY + 3
        LabelKC8.Left = columnAX - column2X
        '----
        Dim TextBoxKC10 As New TextBoxKC
        colBevelExpHub.Add(TextBoxKC10)
        TextBoxKC10.IsReadOnly = False
        TextBoxKC10.Text = ""
        TextBoxKC10.Top = columnY
        TextBoxKC10.Left = columnBX
        TextBoxKC10.Width = defaultWidth
        TextBoxKC10.Height = defaultHeight
        With TextBoxKC10
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Hub_1st_Side_Chamfer"
        End With
        columnY = columnY + columnSpacingY
        'Adding white space--------------------------------------------------------------
        columnY = columnY + 10
        '--------------------------------------------------------------------------------
        columnAX = CShort(columnAX - defaultWidth / 4)
        columnBX = CShort(columnBX - defaultWidth / 4)
        column2X = CShort(column2X - defaultWidth / 4)
        Dim ComboBoxKC1 As New ComboBoxKC
        colBevelExpHub.Add(ComboBoxKC1)
        With ComboBoxKC1
            .Left = columnAX
            .Top = columnY
            .Width = CShort(defaultWidth * 1.5)
            .Height = CShort(defaultHeight * 1.5)
            ComboBoxKC1.Items.Clear()
            ' Enum.GetValues yields the enum members in ascending order of their underlying
            ' values. The items are the enum values themselves rather than strings, so a selected
            ' item is a HubBore.BoreKeyway member.
            For Each dtp In [Enum].GetValues(GetType(HubBore.BoreKeyway))
                ComboBoxKC1.Items.Add(dtp)
            Next
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Keyway"
            .FontStyle = Drawing.FontStyle.Regular
        End With
        '----
        Dim LabelKC9 As New LabelKC
        colBevelExpHub.Add(LabelKC9)
        LabelKC9.Text = objOptions.Language.Keyway.ToString & ":"
        LabelKC9.PropertyName = "Keyway"
        LabelKC9.Top = columnY + 3
        LabelKC9.Left = columnAX - column2X
        '----
        Dim ComboBoxKC2 As New ComboBoxKC
        colBevelExpHub.Add(ComboBoxKC2)
        With ComboBoxKC2
            .Left = columnBX
            .Top = columnY
            .Width = CShort(defaultWidth * 1.5)
            .Height = CShort(defaultHeight * 1.5)
            ComboBoxKC2.Items.Clear()
            For Each dtp In [Enum].GetValues(GetType(HubBore.BoreKeyway))
                ComboBoxKC2.Items.Add(dtp)
            Next
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Keyway"
            .FontStyle = Drawing.FontStyle.Regular
        End With
        ' With a defaultHeight of 20 this adds 10, exactly the height the 1.5-size combos exceed a
        ' normal row by, before the usual columnSpacingY step.
        columnY = CShort(columnY + defaultHeight * 0.5)
        columnY = columnY + columnSpacingY
        '----------------------------------------------------------
        colBevelExpHub.Add(txtBevelKeyseatDepthp)
        With txtBevelKeyseatDepthp
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnAX
            .Width = CShort(defaultWidth * 1.5)
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Keyseat_Depth"
        End With
        '----
        Dim LabelKC10 As New LabelKC
        colBevelExpHub.Add(LabelKC10)
            ' This label and its neighbours are created the same way as the others, and the
            ' indentation has no effect on the layout.
            LabelKC10.Text = objOptions.Language.Keyway_Depth.ToString & ":"
            LabelKC10.PropertyName = "Keyway_Depth"
            LabelKC10.Top = columnY + 3
            LabelKC10.Left = columnAX - column2X
        '----
        colBevelExpHub.Add(txtBevelKeyseatDepthg)
        With txtBevelKeyseatDepthg
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnBX
            .Width = CShort(defaultWidth * 1.5)
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Keyseat_Depth"
        End With
        columnY = columnY + columnSpacingY
        '---------------------------------------------------------------------
        colBevelExpHub.Add(txtBevelKeyseatWidthp)
        With txtBevelKeyseatWidthp
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnAX
            .Width = CShort(defaultWidth * 1.5)
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Keyseat_Width"
        End With
        '----
        Dim LabelKC11 As New LabelKC
        colBevelExpHub.Add(LabelKC11)
            LabelKC11.Text = objOptions.Language.Keyway_Width.ToString & ":"
            LabelKC11.PropertyName = "Keyway_Width"
            LabelKC11.Top = columnY + 3
            LabelKC11.Left = columnAX - column2X
        '----
        colBevelExpHub.Add(txtBevelKeyseatWidthg)
        With txtBevelKeyseatWidthg
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnBX
            .Width = CShort(defaultWidth * 1.5)
            .Height = defaultHeight
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Keyseat_Width"
        End With
        columnY = columnY + columnSpacingY
        '---------------------------------------------------------------------
        Dim ComboBoxKC9 As New ComboBoxKC
        colBevelExpHub.Add(ComboBoxKC9)
        With ComboBoxKC9
            .Left = columnAX
            .Top = columnY
            .Width = CShort(defaultWidth * 1.5)
            ' From here the combos use the normal defaultHeight. Row advances go back to plain
            ' columnSpacingY, with no half-height correction.
            .Height = defaultHeight
            ComboBoxKC9.Items.Clear()
            ' KeywayPos is listed directly rather than through HubBore, so both keyway-position
            ' combos offer every member of that enum in value order.
            For Each dtp In [Enum].GetValues(GetType(KeywayPos))
                ComboBoxKC9.Items.Add(dtp)
            Next
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Keyway_Position"
            .FontStyle = Drawing.FontStyle.Regular
        End With
        '----
        Dim LabelKC20 As New LabelKC
        colBevelExpHub.Add(LabelKC20)
            LabelKC20.Text = objOptions.Language.Keyway_Position.ToString & ":"
            LabelKC20.PropertyName = "Keyway_Position"
            LabelKC20.Top = columnY + 3
            LabelKC20.Left = columnAX - column2X
        '----
        Dim ComboBoxKC91 As New ComboBoxKC
        colBevelExpHub.Add(ComboBoxKC91)
        With ComboBoxKC91
            .Left = columnBX
            .Top = columnY
            .Width = CShort(defaultWidth * 1.5)
            .Height = defaultHeight
            ComboBoxKC91.Items.Clear()
            For Each dtp In [Enum].GetValues(GetType(KeywayPos))
                ComboBoxKC91.Items.Add(dtp)
            Next
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Keyway_Position"
            .FontStyle = Drawing.FontStyle.Regular
        End With
        columnY = columnY + columnSpacingY
        '---------------------------------------------------------------------
        Dim ComboBoxKC4 As New ComboBoxKC
        colBevelExpHub.Add(ComboBoxKC4)
        With ComboBoxKC4
            .Left = columnAX
            .Top = columnY
            .Width = CShort(defaultWidth * 1.5)
            .Height = defaultHeight
            ComboBoxKC4.Items.Clear()
            ' Both sides get the full HubBore.BushingSide list independently. Choosing on one side
            ' does not change the other side's items.
            For Each dtp In [Enum].GetValues(GetType(HubBore.BushingSide))
                ComboBoxKC4.Items.Add(dtp)
            Next
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Mounting_Bushing_Side"
            .FontStyle = Drawing.FontStyle.Regular
        End With
        '----
        Dim LabelKC21 As New LabelKC
        colBevelExpHub.Add(LabelKC21)
        LabelKC21.Text = objOptions.Language.Bushing_Side.ToString & ":"
        LabelKC21.PropertyName = "Bushing_Side"
        LabelKC21.Top = columnY + 3
        LabelKC21.Left = columnAX - column2X
        '----
        Dim ComboBoxKC5 As New ComboBoxKC
        colBevelExpHub.Add(ComboBoxKC5)
        With ComboBoxKC5
            .Left = columnBX
            .Top = columnY
            .Width = CShort(defaultWidth * 1.5)
            .Height = defaultHeight
            ComboBoxKC5.Items.Clear()
            For Each dtp In [Enum].GetValues(GetType(HubBore.BushingSide))
                ComboBoxKC5.Items.Add(dtp)
            Next
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Mounting_Bushing_Side"
            .FontStyle = Drawing.FontStyle.Regular
        End With
        ' The 5 extra units leave a small gap before the taper-bushing rows, and CShort brings the
        ' sum back to Short.
        columnY = CShort(columnY + columnSpacingY + 5)
        '---------------------------------------------------------------------
        Dim LabelKC12 As New LabelKC
        ' From here each row holds one side only. The label is added before its combo, unlike the
        ' two-column rows where it sits between the pinion and gear inputs.
        colBevelExpHub.Add(LabelKC12)
            LabelKC12.Text = objOptions.Language.Taper_Bushing_Pinion.ToString & ":"
            LabelKC12.PropertyName = "Taper_Bushing_Pinion"
            LabelKC12.Top = columnY + 3
            LabelKC12.Left = columnAX - column2X
        '----
        Dim ComboBoxKC42 As New ComboBoxKC
        colBevelExpHub.Add(ComboBoxKC42)
        With ComboBoxKC42
            .Left = columnAX
            .Top = columnY
            ' The wide combo spans both columns. Its right edge is columnAX + 2*defaultWidth +
            ' columnSpacingX, which equals the right edge of the 1.5-width gear combos: columnBX +
            ' 1.5*defaultWidth, with columnBX = columnAX + columnSpacingX + defaultWidth/2. With
            ' defaultWidth 100 and columnSpacingX 150, both edges come to columnAX + 350.
            .Width = CShort(defaultWidth * 2 + columnSpacingX)
            .Height = defaultHeight
            ComboBoxKC42.Items.Clear()
            For Each dtp In [Enum].GetValues(GetType(Bushing.MountingStyle))
                ComboBoxKC42.Items.Add(dtp)
            Next
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Mounting_Split_Taper_Bushing"
            .FontStyle = Drawing.FontStyle.Regular
        End With
        columnY = CShort(columnY + columnSpacingY + 5)
        '---------------------------------------------------------------------
        Dim LabelKC71 As New LabelKC
        colBevelExpHub.Add(LabelKC71)
            LabelKC71.Text = objOptions.Language.Taper_Bushing_Gear.ToString & ":"
            LabelKC71.PropertyName = "Taper_Bushing_Gear"
            LabelKC71.Top = columnY + 3
            LabelKC71.Left = columnAX - column2X
        '----
        Dim ComboBoxKC51 As New ComboBoxKC
        colBevelExpHub.Add(ComboBoxKC51)
        With ComboBoxKC51
            ' The gear taper-bushing combo also starts at columnAX, not columnBX. It is told apart
            ' from the pinion one only by objBevel02 and PinionGearBoth.Gear.
            .Left = columnAX
            .Top = columnY
            .Width = CShort(defaultWidth * 2 + columnSpacingX)
            .Height = defaultHeight
            ComboBoxKC51.Items.Clear()
            For Each dtp In [Enum].GetValues(GetType(Bushing.MountingStyle))
                ComboBoxKC51.Items.Add(dtp)
            Next
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Mounting_Split_Taper_Bushing"
            .FontStyle = Drawing.FontStyle.Regular
        End With
        ' The method ends with columnY one row step below the last combo. The next method resets
        ' columnY before using it.
        columnY = columnY + columnSpacingY
        '---------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Fills colBevelExpInspect with a centred title, PINION and GEAR headings, a section caption,
    ''' and two rows of read-only text boxes showing chordal addendum and chordal thickness for each
    ''' side. Unlike the hub panel, column2X is a fixed 170 and the columns are not spread, so the
    ''' gap between them stays at columnSpacingX.
    ''' </summary>
    Public Sub CreateControlsBevelInspect()
        '                LabelKC Add - Caption
        Dim LabelKC1 As New LabelKC
        colBevelExpInspect.Add(LabelKC1)
        LabelKC1.Text = objOptions.Language.Bevel_Inspection.ToString
        LabelKC1.PropertyName = "Bevel_Inspection"
        ' This title is centred on the midpoint between intFormWidthStandard(1) and element 2,
        ' less 10. The hub title starts from half of the span between elements 0 and 2.
        LabelKC1.Left = CShort(intFormWidthStandard(1) + (intFormWidthStandard(2) - intFormWidthStandard(1)) / 2 - 10)
        LabelKC1.Top = 40
        LabelKC1.FontSize = 16
        LabelKC1.Text_Alignment = TextAlignment.Center
        LabelKC1.VisibleEnabledOnExpandedOnly = True
        Dim column2X As Short = 170
        Dim columnAX As Short = CShort(intFormWidthStandard(1) + column2X + 0)
        Dim columnBX As Short = columnAX + columnSpacingX
        ' The inspection rows start at Y 100, 20 lower than the hub panel's 80.
        columnY = 100
        Dim LabelKC2 As New LabelKC
        colBevelExpInspect.Add(LabelKC2)
        LabelKC2.Text = objOptions.Language.PINION.ToString
        LabelKC2.PropertyName = "PINION"
        LabelKC2.Left = CShort(columnAX + defaultWidth / 2)
        LabelKC2.Top = columnY
        LabelKC2.FontSize = 14
        LabelKC2.Text_Alignment = TextAlignment.Center
        Dim LabelKC3 As New LabelKC
        colBevelExpInspect.Add(LabelKC3)
        LabelKC3.Text = objOptions.Language.GEAR.ToString
        LabelKC3.PropertyName = "GEAR"
        LabelKC3.FontSize = 14
        LabelKC3.Left = CShort(columnBX + defaultWidth / 2)
        LabelKC3.Top = columnY
        LabelKC3.Text_Alignment = TextAlignment.Center
        columnY = columnY + columnSpacingY
        Dim LabelKC10 As New LabelKC
        colBevelExpInspect.Add(LabelKC10)
        LabelKC10.Text = objOptions.Language.Chordal_Measurement_at_Pitch_Diameter.ToString & ":"
        LabelKC10.PropertyName = "Chordal_Measurement_at_Pitch_Diameter"
        ' The section caption sits 10 units left of the row labels and is left-aligned at size 14.
        ' It has no +3 offset and takes a whole row by itself, so the data rows start one more
        ' columnSpacingY below it.
        LabelKC10.Left = CShort(columnAX - column2X - 10)
        LabelKC10.Top = columnY
        LabelKC10.Text_Alignment = TextAlignment.Left
        LabelKC10.FontSize = 14
        columnY = columnY + columnSpacingY
        '                TextBoxKC Add - Chordal_Addendum
        Dim TextBoxKC1 As New TextBoxKC
        colBevelExpInspect.Add(TextBoxKC1)
        ' All inspection boxes are read-only and start empty, so they only show values derived
        ' elsewhere for objBevel01 and objBevel02.
        TextBoxKC1.IsReadOnly = True
        TextBoxKC1.Text = ""
        TextBoxKC1.Top = columnY
        TextBoxKC1.Left = columnAX
        TextBoxKC1.Width = defaultWidth
        TextBoxKC1.Height = defaultHeight
        With TextBoxKC1
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Chordal_Addendum"
        End With
        '                LabelKC Add - Chordal_Addendum
        Dim LabelKC4 As New LabelKC
        colBevelExpInspect.Add(LabelKC4)
        LabelKC4.Text = objOptions.Language.Chordal_Addendum.ToString & ":"
        LabelKC4.PropertyName = "Chordal_Addendum"
        LabelKC4.Top = columnY + 3
        ' The row labels use columnAX - column2X, which here is intFormWidthStandard(1) exactly,
        ' because columnAX was built as intFormWidthStandard(1) + 170.
        LabelKC4.Left = columnAX - column2X
        '                TextBoxKC Add - Chordal_Addendum
        Dim TextBoxKC2 As New TextBoxKC
        colBevelExpInspect.Add(TextBoxKC2)
        TextBoxKC2.IsReadOnly = True
        TextBoxKC2.Text = ""
        TextBoxKC2.Top = columnY
        TextBoxKC2.Left = columnBX
        TextBoxKC2.Width = defaultWidth
        TextBoxKC2.Height = defaultHeight
        With TextBoxKC2
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Chordal_Addendum"
        End With
        ' The thickness row sits 5 units further down than a normal row step, separating it from
        ' the addendum row.
        columnY = columnY + columnSpacingY + 5
        '                TextBoxKC Add - Chordal_Thickness
        Dim TextBoxKC3 As New TextBoxKC
        colBevelExpInspect.Add(TextBoxKC3)
        TextBoxKC3.IsReadOnly = True
        TextBoxKC3.Text = ""
        TextBoxKC3.Top = columnY
        TextBoxKC3.Left = columnAX
        TextBoxKC3.Width = defaultWidth
        TextBoxKC3.Height = defaultHeight
        With TextBoxKC3
            .Components.Add(objBevel01)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            ' The pinion and gear thickness boxes share the PropertyName "Chordal_Thickness".
            ' Which bevel object they report on is set only by the component and the
            ' ForPinionGearBoth value.
            .PropertyName = "Chordal_Thickness"
        End With
        '                LabelKC Add - Chordal_Thickness
        Dim LabelKC5 As New LabelKC
        colBevelExpInspect.Add(LabelKC5)
        LabelKC5.Text = objOptions.Language.Chordal_Thickness.ToString & ":"
        LabelKC5.PropertyName = "Chordal_Thickness"
        LabelKC5.Top = columnY + 3
        LabelKC5.Left = columnAX - column2X
        '                TextBoxKC Add - Chordal_Thickness
        Dim TextBoxKC4 As New TextBoxKC
        colBevelExpInspect.Add(TextBoxKC4)
        TextBoxKC4.IsReadOnly = True
        TextBoxKC4.Text = ""
        TextBoxKC4.Top = columnY
        TextBoxKC4.Left = columnBX
        TextBoxKC4.Width = defaultWidth
        TextBoxKC4.Height = defaultHeight
        With TextBoxKC4
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Chordal_Thickness"
        End With
    End Sub

End Module
