Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module CreateControls

    ''' <summary>
    ''' Adds every hub and mounting control to colBeltPulleysExpHub. Each editable control gets
    ''' DefaultGTX.objPulley01 as a component and a PropertyName. The layout is one column of input
    ''' controls with their labels a fixed offset to the left.
    ''' </summary>
    Public Sub CreateControlsBeltPulleysHub()

        ' These variables are reassigned with New for each row. Every control is added to
        ' colBeltPulleysExpHub before its variable is reused, so the collection keeps each one.
        Dim objLabel As LabelKC
        Dim objTextBox As TextBoxKC
        Dim colCurrencyControls As colKC
        Dim colLengthControls As colKC
        Dim objComboBox As ComboBoxKC
        Dim x As Short = 60

        ' The label column starts this many units left of the input column. Every row uses this
        ' same offset.
        Dim intBorderOffset As Short
        intBorderOffset = 130

        objLabel = New LabelKC
        Module1.colBeltPulleysExpHub.Add(objLabel)

        With objLabel
            ' Only the header, the keyway rows and the bushing rows take their text from the
            ' language options. The bore and hub row labels below are fixed English strings.
            .Text = Default1.objOptions.Language.HUB_MOUNTING.ToString
            .PropertyName = "HUB_MOUNTING"
            ' "/" is floating-point division, so the result is a Double. It is converted
            ' implicitly when assigned, which works because Option Strict is Off.
            .Left = intFormWidthStandard(1) + CShort(intFormWidthStandard(2) - intFormWidthStandard(0)) / 2 + 30
            .Top = 40
            .FontSize = 16
            .Text_Alignment = TextAlignment.Center
            ' This header is shown and enabled only in the expanded view.
            .VisibleEnabledOnExpandedOnly = True
        End With

        Dim intTextboxLeft As Short
        Dim intColumn1X As Short
        ' Every label below is placed at intTextboxLeft - intBorderOffset, which is
        ' intFormWidthStandard(1). Changing intBorderOffset moves the input controls, not the
        ' labels.
        intTextboxLeft = intFormWidthStandard(1) + intBorderOffset
        intColumn1X = intTextboxLeft + columnSpacingX

        ' columnY is module-level and is overwritten here, so this column always starts at 60
        ' whatever an earlier call left in it.
        columnY = 60

        ' Each of the following rows has the same pattern. It creates an empty, editable text box
        ' bound to objPulley01 through Components and PropertyName, adds a label on the same
        ' columnY, then moves columnY down.
        objTextBox = New TextBoxKC
        Module1.colBeltPulleysExpHub.Add(objTextBox)
        With objTextBox
            ' Editable rows set IsReadOnly to False. The two keyseat boxes further down are set to
            ' True instead.
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intTextboxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            ' Every control in this sub is given the same objPulley01 instance, so all the rows
            ' refer to one pulley.
            .Components.Add(DefaultGTX.objPulley01)
            ' PropertyName is a plain string, so the compiler does not check it against the
            ' pulley's members. A spelling change here goes unnoticed until run time.
            .PropertyName = "Bore"
        End With

        objLabel = New LabelKC
        Module1.colBeltPulleysExpHub.Add(objLabel)
        With objLabel
            .Text = "Bore Diameter:"
            ' Labels sit 3 below the top of their control on the same row.
            .Top = columnY + 3
            .Left = intTextboxLeft - intBorderOffset
        End With
        ' columnY moves down only after both the box and its label have used it. Moving it earlier
        ' would put the label one row too low.
        columnY = columnY + columnSpacingY



        objTextBox = New TextBoxKC
        Module1.colBeltPulleysExpHub.Add(objTextBox)
        With objTextBox
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intTextboxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objPulley01)
            .PropertyName = "Bore_Chamfer"
        End With

        objLabel = New LabelKC
        Module1.colBeltPulleysExpHub.Add(objLabel)
        With objLabel
            .Text = "Bore Chamfer:"
            .Top = columnY + 3
            .Left = intTextboxLeft - intBorderOffset
        End With
        ' Rows advance by columnSpacingY. Bore sits at 60, Bore Chamfer at 60 + columnSpacingY,
        ' and 1st Hub Diameter at 60 + 2 × columnSpacingY + 10 because of the extra gap on the
        ' next line.
        columnY = columnY + columnSpacingY
        ' The extra 10 separates the bore group from the first hub side group.
        columnY = columnY + 10

        ' The first hub side has three rows: diameter, projection and chamfer. The second side
        ' below repeats the same layout.
        objTextBox = New TextBoxKC
        Module1.colBeltPulleysExpHub.Add(objTextBox)
        With objTextBox
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intTextboxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objPulley01)
            .PropertyName = "Hub_1st_Side_Diameter"
        End With

        objLabel = New LabelKC
        Module1.colBeltPulleysExpHub.Add(objLabel)
        With objLabel
            .Text = "1st Hub Diameter:"
            .Top = columnY + 3
            .Left = intTextboxLeft - intBorderOffset
        End With
        columnY = columnY + columnSpacingY

        objTextBox = New TextBoxKC
        Module1.colBeltPulleysExpHub.Add(objTextBox)
        With objTextBox
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intTextboxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objPulley01)
            .PropertyName = "Hub_1st_Side_Projection"
        End With

        objLabel = New LabelKC
        Module1.colBeltPulleysExpHub.Add(objLabel)
        With objLabel
            .Text = "1st Hub Projection:"
            .Top = columnY + 3
            .Left = intTextboxLeft - intBorderOffset
        End With
        columnY = columnY + columnSpacingY

        objTextBox = New TextBoxKC
        Module1.colBeltPulleysExpHub.Add(objTextBox)
        With objTextBox
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intTextboxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objPulley01)
            .PropertyName = "Hub_1st_Side_Chamfer"
        End With

        objLabel = New LabelKC
        Module1.colBeltPulleysExpHub.Add(objLabel)
        With objLabel
            .Text = "1st Hub Chamfer:"
            .Top = columnY + 3
            .Left = intTextboxLeft - intBorderOffset
        End With
        columnY = columnY + columnSpacingY
        ' The extra 10 separates the first hub side group from the second.
        columnY = columnY + 10

        objTextBox = New TextBoxKC
        Module1.colBeltPulleysExpHub.Add(objTextBox)
        With objTextBox
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intTextboxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objPulley01)
            .PropertyName = "Hub_2nd_Side_Diameter"
        End With

        objLabel = New LabelKC
        Module1.colBeltPulleysExpHub.Add(objLabel)
        With objLabel
            .Text = "2nd Hub Diameter:"
            .Top = columnY + 3
            .Left = intTextboxLeft - intBorderOffset
        End With
        columnY = columnY + columnSpacingY

        objTextBox = New TextBoxKC
        Module1.colBeltPulleysExpHub.Add(objTextBox)
        With objTextBox
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intTextboxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objPulley01)
            .PropertyName = "Hub_2nd_Side_Projection"
        End With

        objLabel = New LabelKC
        Module1.colBeltPulleysExpHub.Add(objLabel)
        With objLabel
            .Text = "2nd Hub Projection:"
            .Top = columnY + 3
            .Left = intTextboxLeft - intBorderOffset
        End With
        columnY = columnY + columnSpacingY


        objTextBox = New TextBoxKC
        Module1.colBeltPulleysExpHub.Add(objTextBox)
        With objTextBox
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intTextboxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objPulley01)
            .PropertyName = "Hub_2nd_Side_Chamfer"
        End With

        objLabel = New LabelKC
        Module1.colBeltPulleysExpHub.Add(objLabel)
        With objLabel
            .Text = "2nd Hub Chamfer:"
            .Top = columnY + 3
            .Left = intTextboxLeft - intBorderOffset
        End With
        columnY = columnY + columnSpacingY

        ' The extra 10 separates the second hub side group from the keyway picker.
        columnY = columnY + 10
        Dim x2 As Short = CShort((intColumn1X + defaultWidth * 0.5))

        'Keyway

        objComboBox = New ComboBoxKC()
        Module1.colBeltPulleysExpHub.Add(objComboBox)

        With objComboBox
            .Left = intTextboxLeft
            .Top = columnY
            ' CShort rounds half-values to the nearest even number. For example, with defaultWidth
            ' 61, 61 × 2.5 = 152.5, which becomes 152.
            .Width = CShort(defaultWidth * 2.5)
            ' This picker is 1.5 times the default height, and the columnY step after its row
            ' grows by the same extra half-height. With defaultHeight 21, 31.5 rounds to 32.
            .Height = CShort(defaultHeight * 1.5)

            ' Clearing first keeps the list to exactly one set of enum values.
            .Items.Clear()

            Dim v As Object
            ' Enum.GetValues returns the enum values ordered by their underlying numbers. The
            ' items added are the enum values themselves, not strings.
            For Each v In System.Enum.GetValues(GetType(HubBore.BoreKeyway))
                .Items.Add(v)
            Next
            .Components.Add(DefaultGTX.objPulley01)
            .PropertyName = "Keyway"
            .FontStyle = FontStyle.Regular
        End With

        objLabel = New LabelKC
        Module1.colBeltPulleysExpHub.Add(objLabel)
        With objLabel
            .Text = Default1.objOptions.Language.Keyway.ToString & ":"
            ' This label carries a PropertyName like the picker does. The fixed-text labels above
            ' have none.
            .PropertyName = "Keyway"
            .Top = columnY + 3
            .Left = intTextboxLeft - intBorderOffset
        End With

        ' This adds the picker's extra half-height before the normal step. For example, with
        ' columnY 300 and defaultHeight 21, 300 + 10.5 = 310.5, and CShort rounds that to 310.
        columnY = CShort((columnY + defaultHeight * 0.5))
        columnY = columnY + (columnSpacingY + 10)


        'Keyway Depth
        Module1.colBeltPulleysExpHub.Add(Module1.txtBeltPulleyKeyseatDepth)

        ' This box is a shared Module1 instance, not created here. Each call to this sub sets up
        ' and adds that same object again, including another Components.Add.
        With Module1.txtBeltPulleyKeyseatDepth
            ' Read-only, so this row shows a keyseat depth rather than taking one from the user.
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = intTextboxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objPulley01)
            ' The box uses "Keyseat_Depth" while its label uses "Keyway_Depth". The two strings
            ' are independent, so changing one does not affect the other.
            .PropertyName = "Keyseat_Depth"
        End With

        objLabel = New LabelKC
        Module1.colBeltPulleysExpHub.Add(objLabel)
        With objLabel
            .Text = Default1.objOptions.Language.Keyway_Depth.ToString & ":"
            .PropertyName = "Keyway_Depth"
            .Top = columnY + 3
            .Left = intTextboxLeft - intBorderOffset
        End With
        ' This is a plain step with no extra gap, so depth and width stay together as one pair.
        columnY = columnY + columnSpacingY

        ' This is the shared width field, set up the same way as the depth field above.
        Module1.colBeltPulleysExpHub.Add(Module1.txtBeltPulleyKeyseatWidth)

        With Module1.txtBeltPulleyKeyseatWidth
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = intTextboxLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(DefaultGTX.objPulley01)
            .PropertyName = "Keyseat_Width"
        End With

        objLabel = New LabelKC
        Module1.colBeltPulleysExpHub.Add(objLabel)
        With objLabel
            .Text = Default1.objOptions.Language.Keyway_Width.ToString & ":"
            .PropertyName = "Keyway_Width"
            .Top = columnY + 3
            .Left = intTextboxLeft - intBorderOffset
        End With
        ' The extra 10 separates the keyseat size fields from the bushing pickers.
        columnY = columnY + (columnSpacingY + 10)

        ' The bushing side picker lists HubBore.BushingSide values. It uses the default height, so
        ' its row needs no half-height correction.
        objComboBox = New ComboBoxKC()
        Module1.colBeltPulleysExpHub.Add(objComboBox)

        With objComboBox
            .Left = intTextboxLeft
            .Top = columnY
            .Width = CShort(defaultWidth * 2.5)
            ' Because the height is not enlarged, the step after this row can use the ordinary
            ' spacing plus nothing extra.
            .Height = defaultHeight
            .Items.Clear()

            Dim v As Object
            For Each v In System.Enum.GetValues(GetType(HubBore.BushingSide))
                .Items.Add(v)
            Next
            .Components.Add(DefaultGTX.objPulley01)
            .PropertyName = "Mounting_Bushing_Side"
            .FontStyle = FontStyle.Regular
        End With

        objLabel = New LabelKC
        Module1.colBeltPulleysExpHub.Add(objLabel)
        With objLabel
            .Text = Default1.objOptions.Language.Bushing_Side.ToString & ":"
            .PropertyName = "Bushing_Side"
            .Top = columnY + 3
            .Left = intTextboxLeft - intBorderOffset
        End With
        ' The split taper row follows with no added gap, keeping the two bushing pickers together.
        columnY = columnY + columnSpacingY

        ' This label is created before its picker, unlike the rows above. Both use the same
        ' columnY, so they still share a row.
        objLabel = New LabelKC
        Module1.colBeltPulleysExpHub.Add(objLabel)
        With objLabel
            .Text = Default1.objOptions.Language.Split_Taper_Bushing.ToString & ":"
            .PropertyName = "Split_Taper_Bushing"
            .Top = columnY + 3
            .Left = intTextboxLeft - intBorderOffset
        End With

        ' This picker fills its list from Bushing.MountingStyle, a different type from the HubBore
        ' enums used above.
        objComboBox = New ComboBoxKC()
        Module1.colBeltPulleysExpHub.Add(objComboBox)

        With objComboBox
            .Left = intTextboxLeft
            .Top = columnY
            .Width = CShort(defaultWidth * 2.5)
            .Height = defaultHeight
            .Items.Clear()

            Dim v As Object
            For Each v In System.Enum.GetValues(GetType(Bushing.MountingStyle))
                .Items.Add(v)
            Next
            .Components.Add(DefaultGTX.objPulley01)
            .PropertyName = "Mounting_Split_Taper_Bushing"
            .FontStyle = FontStyle.Regular
        End With

        ' This final step leaves the module-level columnY one row below the last picker. Its value
        ' remains set after the sub returns.
        columnY = columnY + columnSpacingY


    End Sub

End Module
