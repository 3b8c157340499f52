' Builds the control layouts for the sprocket hub panel and the belt pulley panels. Each row
' creates a label and an input (text box, combo box, check box or numeric box), positions it,
' binds the input to a component object through Components and a PropertyName, and appends both to
' that panel's collection. The module-level columnY acts as a shared vertical cursor: each builder
' resets it and advances it by columnSpacingY after each row. CreateControlsBeltPulleys first runs
' the CAD, annotate and hub builders, then fills its own collection. The one tab strip that the
' CAD builder configures is also placed on the annotate panel.
Imports System.Reflection
Imports System.Runtime.InteropServices

Partial Module CreateControls

    ''' <summary>
    ''' Lays out the expanded hub panel as a single column of rows for bore, hub sides, keyway and
    ''' bushing. Labels sit at columnLeft - columnSpacingLeft, which equals intFormWidthStandard(1),
    ''' so every label aligns with the panel's left edge and every input starts 130 to its right.
    ''' </summary>
    Public Sub CreateControlsSprocketsHub()
        Dim LabelInstSub As LabelKC

        LabelInstSub = New LabelKC
        colSprocketExpHub.Add(LabelInstSub)
        LabelInstSub.Text = objOptions.Language.HUB_MOUNTING.ToString
        LabelInstSub.PropertyName = "HUB_MOUNTING"
        ' The heading's Left is the panel's left edge plus half of the (2)-(0) span plus 30. With
        ' widths 0, 200 and 600 this gives 200 + 300 + 30 = 530. The / operator is floating
        ' division, so an odd span produces a half before the value is stored.
        LabelInstSub.Left = intFormWidthStandard(1) + (intFormWidthStandard(2) - intFormWidthStandard(0)) / 2 + 30
        LabelInstSub.Top = 40
        LabelInstSub.FontSize = 16
        LabelInstSub.Text_Alignment = TextAlignment.Center
        ' The heading exists only on the expanded panel; the row controls below are added without
        ' this flag.
        LabelInstSub.VisibleEnabledOnExpandedOnly = True

        Dim columnSpacingLeft As Short = 130
        Dim columnLeft As Short = intFormWidthStandard(1) + columnSpacingLeft
        Dim columnRight As Short = columnLeft + columnSpacingX
        ' columnY is not declared here, so this resets the module-wide cursor that the other
        ' builders also move.
        columnY = 80

        Dim txtBoxInstSub As TextBoxKC
        txtBoxInstSub = New TextBoxKC
        colSprocketExpHub.Add(txtBoxInstSub)
        txtBoxInstSub.IsReadOnly = False
        txtBoxInstSub.Text = ""
        txtBoxInstSub.Top = columnY
        txtBoxInstSub.Left = columnLeft
        txtBoxInstSub.Width = defaultWidth
        txtBoxInstSub.Height = defaultHeight
        With txtBoxInstSub
            ' Every hub input is bound to objSprocket01, and PropertyName names the member of it
            ' that the box edits.
            .Components.Add(objSprocket01)
            .PropertyName = "Bore"
        End With

        LabelInstSub = New LabelKC
        colSprocketExpHub.Add(LabelInstSub)
        LabelInstSub.Text = objOptions.Language.Bore_Diameter.ToString + ":"
        LabelInstSub.PropertyName = "Bore_Diameter"
        ' The +3 offset drops the label text slightly so it lines up with the text inside the
        ' input beside it.
        LabelInstSub.Top = columnY + 3
        LabelInstSub.Left = columnLeft - columnSpacingLeft

        columnY = columnY + columnSpacingY
        txtBoxInstSub = New TextBoxKC
        colSprocketExpHub.Add(txtBoxInstSub)
        txtBoxInstSub.IsReadOnly = False
        txtBoxInstSub.Text = ""
        txtBoxInstSub.Top = columnY
        txtBoxInstSub.Left = columnLeft
        txtBoxInstSub.Width = defaultWidth
        txtBoxInstSub.Height = defaultHeight
        With txtBoxInstSub
            .Components.Add(objSprocket01)
            .PropertyName = "Bore_Chamfer"
        End With
        LabelInstSub = New LabelKC
        colSprocketExpHub.Add(LabelInstSub)
        LabelInstSub.Text = objOptions.Language.Bore_Chamfer.ToString + ":"
        LabelInstSub.PropertyName = "Bore_Chamfer"
        LabelInstSub.Top = columnY + 3
        LabelInstSub.Left = columnLeft - columnSpacingLeft

        ' The extra 10 after a full row sets the bore group apart from the first hub side group.
        ' The same gap separates the second hub side group and the keyway block.
        columnY = columnY + columnSpacingY
        columnY = columnY + 10

        txtBoxInstSub = New TextBoxKC
        colSprocketExpHub.Add(txtBoxInstSub)
        txtBoxInstSub.IsReadOnly = False
        txtBoxInstSub.Text = ""
        txtBoxInstSub.Top = columnY
        txtBoxInstSub.Left = columnLeft
        txtBoxInstSub.Width = defaultWidth
        txtBoxInstSub.Height = defaultHeight
        With txtBoxInstSub
            .Components.Add(objSprocket01)
            .PropertyName = "Hub_1st_Side_Diameter"
        End With
        LabelInstSub = New LabelKC
        colSprocketExpHub.Add(LabelInstSub)
        LabelInstSub.Text = objOptions.Language.Hub_Diameter_1st.ToString + ":"
        LabelInstSub.PropertyName = "Hub_Diameter_1st"
        LabelInstSub.Top = columnY + 3
        LabelInstSub.Left = columnLeft - columnSpacingLeft

        columnY = columnY + columnSpacingY
        txtBoxInstSub = New TextBoxKC
        colSprocketExpHub.Add(txtBoxInstSub)
        txtBoxInstSub.IsReadOnly = False
        txtBoxInstSub.Text = ""
        txtBoxInstSub.Top = columnY
        txtBoxInstSub.Left = columnLeft
        txtBoxInstSub.Width = defaultWidth
        txtBoxInstSub.Height = defaultHeight
        With txtBoxInstSub
            .Components.Add(objSprocket01)
            .PropertyName = "Hub_1st_Side_Projection"
        End With
        LabelInstSub = New LabelKC
        colSprocketExpHub.Add(LabelInstSub)
        LabelInstSub.Text = objOptions.Language.Hub_Projection_1st.ToString + ":"
        LabelInstSub.PropertyName = "Hub_Projection_1st"
        LabelInstSub.Top = columnY + 3
        LabelInstSub.Left = columnLeft - columnSpacingLeft

        columnY = columnY + columnSpacingY
        txtBoxInstSub = New TextBoxKC
        colSprocketExpHub.Add(txtBoxInstSub)
        txtBoxInstSub.IsReadOnly = False
        txtBoxInstSub.Text = ""
        txtBoxInstSub.Top = columnY
        txtBoxInstSub.Left = columnLeft
        txtBoxInstSub.Width = defaultWidth
        txtBoxInstSub.Height = defaultHeight
        With txtBoxInstSub
            .Components.Add(objSprocket01)
            .PropertyName = "Hub_1st_Side_Chamfer"
        End With
        LabelInstSub = New LabelKC
        colSprocketExpHub.Add(LabelInstSub)
        LabelInstSub.Text = objOptions.Language.Hub_Chamfer_1st.ToString + ":"
        LabelInstSub.PropertyName = "Hub_Chamfer_1st"
        LabelInstSub.Top = columnY + 3
        LabelInstSub.Left = columnLeft - columnSpacingLeft

        columnY = columnY + columnSpacingY
        columnY = columnY + 10

        txtBoxInstSub = New TextBoxKC
        colSprocketExpHub.Add(txtBoxInstSub)
        txtBoxInstSub.IsReadOnly = False
        txtBoxInstSub.Text = ""
        txtBoxInstSub.Top = columnY
        txtBoxInstSub.Left = columnLeft
        txtBoxInstSub.Width = defaultWidth
        txtBoxInstSub.Height = defaultHeight
        With txtBoxInstSub
            .Components.Add(objSprocket01)
            .PropertyName = "Hub_2nd_Side_Diameter"
        End With
        LabelInstSub = New LabelKC
        colSprocketExpHub.Add(LabelInstSub)
        LabelInstSub.Text = objOptions.Language.Hub_Diameter_2nd.ToString + ":"
        LabelInstSub.PropertyName = "Hub_Diameter_2nd"
        LabelInstSub.Top = columnY + 3
        LabelInstSub.Left = columnLeft - columnSpacingLeft

        columnY = columnY + columnSpacingY
        txtBoxInstSub = New TextBoxKC
        colSprocketExpHub.Add(txtBoxInstSub)
        txtBoxInstSub.IsReadOnly = False
        txtBoxInstSub.Text = ""
        txtBoxInstSub.Top = columnY
        txtBoxInstSub.Left = columnLeft
        txtBoxInstSub.Width = defaultWidth
        txtBoxInstSub.Height = defaultHeight
        With txtBoxInstSub
            .Components.Add(objSprocket01)
            .PropertyName = "Hub_2nd_Side_Projection"
        End With
        LabelInstSub = New LabelKC
        colSprocketExpHub.Add(LabelInstSub)
        LabelInstSub.Text = objOptions.Language.Hub_Projection_2nd.ToString + ":"
        LabelInstSub.PropertyName = "Hub_Projection_2nd"
        LabelInstSub.Top = columnY + 3
        LabelInstSub.Left = columnLeft - columnSpacingLeft

        columnY = columnY + columnSpacingY
        txtBoxInstSub = New TextBoxKC
        colSprocketExpHub.Add(txtBoxInstSub)
        txtBoxInstSub.IsReadOnly = False
        txtBoxInstSub.Text = ""
        txtBoxInstSub.Top = columnY
        txtBoxInstSub.Left = columnLeft
        txtBoxInstSub.Width = defaultWidth
        txtBoxInstSub.Height = defaultHeight
        With txtBoxInstSub
            .Components.Add(objSprocket01)
            .PropertyName = "Hub_2nd_Side_Chamfer"
        End With
        LabelInstSub = New LabelKC
        colSprocketExpHub.Add(LabelInstSub)
        LabelInstSub.Text = objOptions.Language.Hub_Chamfer_2nd.ToString + ":"
        LabelInstSub.PropertyName = "Hub_Chamfer_2nd"
        LabelInstSub.Top = columnY + 3
        LabelInstSub.Left = columnLeft - columnSpacingLeft

        columnY = columnY + columnSpacingY
        columnY = columnY + 10

        ' columnCenter is rounded to Short with CShort, which rounds a .5 result to the nearest
        ' even number.
        Dim columnCenter = CShort(columnRight + defaultWidth * 0.5)

        Dim cmboBoxInstSub As ComboBoxKC
        cmboBoxInstSub = New ComboBoxKC
        colSprocketExpHub.Add(cmboBoxInstSub)
        With cmboBoxInstSub
            .Left = columnLeft
            .Top = columnY
            .Width = defaultWidth * 2
            ' This combo is 1.5 times the default height, so the cursor later moves down an extra
            ' half height to keep the next row from overlapping it.
            .Height = defaultHeight * 1.5
            .Items.Clear()
            ' Enum.GetValues returns the values ordered by their underlying numbers, so the list
            ' order follows the enum's numeric values rather than any sorting by name.
            For Each foo In System.Enum.GetValues(GetType(HubBore.BoreKeyway))
                .Items.Add(foo)
            Next
            .Components.Add(objSprocket01)
            .PropertyName = "Keyway"
            .FontStyle = FontStyle.Regular
        End With

        LabelInstSub = New LabelKC
        colSprocketExpHub.Add(LabelInstSub)
        LabelInstSub.Text = objOptions.Language.Keyway.ToString + ":"
        LabelInstSub.PropertyName = "Keyway"
        LabelInstSub.Top = columnY + 3
        LabelInstSub.Left = columnLeft - columnSpacingLeft
        ' Adds the half height the keyway combo is taller than a normal row. With defaultHeight 20
        ' the combo is 30 tall, so columnY moves down 10 before the usual row spacing.
        columnY = CShort(columnY + defaultHeight * 0.5)

        columnY = columnY + columnSpacingY
        ' The keyseat depth and width boxes are existing module-level controls rather than new
        ' ones, so other code can reach them directly. They are read-only, so the user cannot type
        ' into them.
        colSprocketExpHub.Add(txtSprocketKeyseatDepth)
        With txtSprocketKeyseatDepth
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSprocket01)
            .PropertyName = "Keyseat_Depth"
        End With
        LabelInstSub = New LabelKC
        colSprocketExpHub.Add(LabelInstSub)
        LabelInstSub.Text = objOptions.Language.Keyway_Depth.ToString + ":"
        LabelInstSub.PropertyName = "Keyway_Depth"
        LabelInstSub.Top = columnY + 3
        LabelInstSub.Left = columnLeft - columnSpacingLeft

        columnY = columnY + columnSpacingY
        colSprocketExpHub.Add(txtSprocketKeyseatWidth)
        With txtSprocketKeyseatWidth
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = columnLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSprocket01)
            .PropertyName = "Keyseat_Width"
        End With
        LabelInstSub = New LabelKC
        colSprocketExpHub.Add(LabelInstSub)
        LabelInstSub.Text = objOptions.Language.Keyway_Width.ToString + ":"
        LabelInstSub.PropertyName = "Keyway_Width"
        LabelInstSub.Top = columnY + 3
        LabelInstSub.Left = columnLeft - columnSpacingLeft

        columnY = columnY + columnSpacingY

        Dim cmboBoxinst As ComboBoxKC
        cmboBoxinst = New ComboBoxKC
        colSprocketExpHub.Add(cmboBoxinst)
        With cmboBoxinst
            .Left = columnLeft
            .Top = columnY
            .Width = defaultWidth * 2
            .Height = defaultHeight
            .Items.Clear()
            ' KeywayPos is referenced without a containing type, unlike HubBore.BoreKeyway and
            ' HubBore.BushingSide in the neighbouring rows.
            For Each foo In System.Enum.GetValues(GetType(KeywayPos))
                .Items.Add(foo)
            Next
            .Components.Add(objSprocket01)
            .PropertyName = "Keyway_Position"
            .FontStyle = FontStyle.Regular
        End With



        LabelInstSub = New LabelKC
        colSprocketExpHub.Add(LabelInstSub)
        LabelInstSub.Text = objOptions.Language.Keyway_Position.ToString + ":"
        LabelInstSub.PropertyName = "Keyway_Position"
        LabelInstSub.Top = columnY + 3
        LabelInstSub.Left = columnLeft - columnSpacingLeft

        columnY = columnY + columnSpacingY

        Dim cmboBoxInstSub2 As ComboBoxKC
        cmboBoxInstSub2 = New ComboBoxKC
        colSprocketExpHub.Add(cmboBoxInstSub2)
        With cmboBoxInstSub2
            .Left = columnLeft
            .Top = columnY
            .Width = defaultWidth * 2
            .Height = defaultHeight
            .Items.Clear()
            For Each foo In System.Enum.GetValues(GetType(HubBore.BushingSide))
                .Items.Add(foo)
            Next
            .Components.Add(objSprocket01)
            .PropertyName = "Mounting_Bushing_Side"
            .FontStyle = FontStyle.Regular
        End With

        LabelInstSub = New LabelKC
        colSprocketExpHub.Add(LabelInstSub)
        LabelInstSub.Text = objOptions.Language.Bushing_Side.ToString + ":"
        LabelInstSub.PropertyName = "Bushing_Side"
        LabelInstSub.Top = columnY + 3
        LabelInstSub.Left = columnLeft - columnSpacingLeft

        columnY = columnY + columnSpacingY

        ' In this row the label is created and added before its combo box; every other row adds
        ' the input first.
        LabelInstSub = New LabelKC
        colSprocketExpHub.Add(LabelInstSub)
        LabelInstSub.Text = objOptions.Language.Split_Taper_Bushing.ToString + ":"
        LabelInstSub.PropertyName = "Split_Taper_Bushing"
        LabelInstSub.Top = columnY + 3
        LabelInstSub.Left = columnLeft - columnSpacingLeft

        Dim cmboInst As ComboBoxKC
        cmboInst = New ComboBoxKC
        colSprocketExpHub.Add(cmboInst)
        With cmboInst
            .Left = columnLeft
            .Top = columnY
            .Width = defaultWidth * 2
            .Height = defaultHeight
            .Items.Clear()
            For Each foo In System.Enum.GetValues(GetType(Bushing.MountingStyle))
                .Items.Add(foo)
            Next
            .Components.Add(objSprocket01)
            .PropertyName = "Mounting_Split_Taper_Bushing"
            .FontStyle = FontStyle.Regular
        End With
        ' The cursor is left one row below the bushing combo, and that is where columnY stands
        ' when this sub returns.
        columnY = columnY + columnSpacingY
    End Sub

    ''' <summary>
    ''' Builds the retracted belt pulley panel after first running the three sub-panel builders. It
    ''' then fills colControlsBeltPulleys with a single column of rows bound to objPulley01,
    ''' followed by two vertical side buttons.
    ''' </summary>
    Public Sub CreateControlsBeltPulleys()
        CreateControlsBeltPulleysCAD()
        CreateControlsBeltPulleysAnnotate()
        CreateControlsBeltPulleysHub()
        ' Clearing the collection first means a repeat call replaces the controls instead of
        ' appending a second set.
        If colControlsBeltPulleys IsNot Nothing Then colControlsBeltPulleys.Clear()

        Dim columnLeft As Short = 250
        columnY = 80

        ' Despite its name, columnRight is the label offset here. Labels go at 250 - 140 = 110,
        ' and inputs start at 250.
        Dim columnRight As Short = 140
        Dim instLabel As LabelKC
        Dim cmboBoxInst As ComboBoxKC

        instLabel = New LabelKC
        colControlsBeltPulleys.Add(instLabel)
        instLabel.Text = objOptions.Language.Belt_Section.ToString + ":"
        instLabel.PropertyName = "Belt_Section"
        instLabel.Top = columnY + 3
        instLabel.Left = columnLeft - columnRight

        cmboBoxInst = New ComboBoxKC
        colControlsBeltPulleys.Add(cmboBoxInst)
        With cmboBoxInst
            ' The belt section combo is shifted left by half a default width and made 1.5 widths
            ' wide, so its right edge matches the other inputs. With defaultWidth 80 it spans 210
            ' to 330, and 330 = 250 + 80.
            .Left = columnLeft - defaultWidth * 0.5
            .Top = columnY
            .Width = defaultWidth * 1.5
            .Height = defaultHeight
            .Items.Clear()
            For Each foo In System.Enum.GetValues(GetType(BeltPulley.BeltType))
                .Items.Add(foo)
            Next
            .Components.Add(objPulley01)
            .PropertyName = "Belt_Section"
            .FontStyle = FontStyle.Regular
        End With

        ' Rows on this panel are spaced two columnSpacingY steps apart, double the hub panel's
        ' spacing.
        columnY = columnY + columnSpacingY
        columnY = columnY + columnSpacingY

        instLabel = New LabelKC
        colControlsBeltPulleys.Add(instLabel)
        instLabel.Text = objOptions.Language.Units.ToString + ":"
        instLabel.PropertyName = "Units"
        instLabel.Top = columnY + 3
        instLabel.Left = columnLeft - columnRight
        cmboBoxInst = New ComboBoxKC
        colControlsBeltPulleys.Add(cmboBoxInst)
        With cmboBoxInst
            .Left = columnLeft
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Items.Clear()
            ' The units combo offers every value of ciUnits, stored as the enum values themselves
            ' rather than strings.
            For Each foo In System.Enum.GetValues(GetType(ciUnits))
                .Items.Add(foo)
            Next
            .Components.Add(objPulley01)
            .PropertyName = "Units"
            .FontStyle = FontStyle.Regular
        End With
        columnY = columnY + columnSpacingY
        columnY = columnY + columnSpacingY

        Dim cb As CheckBoxKC

        cb = New CheckBoxKC
        colControlsBeltPulleys.Add(cb)
        ' The check box takes the label position, because its own Text serves as the caption and
        ' no separate label is created.
        cb.Left = columnLeft - columnRight : cb.Top = columnY
        cb.Text = objOptions.Language.Deep_Groove.ToString + ":"
        cb.PropertyName = "Deep_Groove"
        ' The check box is twice the default width so its caption text fits within the control.
        cb.Width = defaultWidth * 2 : cb.Height = 12
        With cb
            .Components.Add(objPulley01)
            .PropertyName = "Deep_Groove"
        End With


        columnY = columnY + columnSpacingY
        columnY = columnY + columnSpacingY
        instLabel = New LabelKC
        colControlsBeltPulleys.Add(instLabel)
        instLabel.Text = objOptions.Language.Number_of_Grooves.ToString + ":"
        instLabel.PropertyName = "Number_of_Grooves"
        instLabel.Left = columnLeft - columnRight
        instLabel.Top = columnY + 3

        Dim numUpDownInst As NumericUpDownBoxKC
        numUpDownInst = New NumericUpDownBoxKC
        colControlsBeltPulleys.Add(numUpDownInst)
        numUpDownInst.IsReadOnly = False
        ' The groove count starts at 20 until the bound property supplies another value.
        numUpDownInst.intValue = 20
        numUpDownInst.Left = columnLeft : numUpDownInst.Top = columnY
        numUpDownInst.Width = defaultWidth : numUpDownInst.Height = defaultHeight
        With numUpDownInst
            .Components.Add(objPulley01)
            .PropertyName = "Number_Of_Grooves"
            ' TabIndex is set only on the groove, pitch diameter and outside diameter inputs; the
            ' other controls here leave it at its default.
            .TabIndex = 3
        End With

        columnY = columnY + columnSpacingY
        columnY = columnY + columnSpacingY

        instLabel = New LabelKC
        colControlsBeltPulleys.Add(instLabel)
        instLabel.Text = objOptions.Language.Pitch_Diameter.ToString + ":"
        instLabel.PropertyName = "Pitch_Diameter"
        instLabel.Left = columnLeft - columnRight
        instLabel.Top = columnY + 3
        Dim txtBoxInst As TextBoxKC
        txtBoxInst = New TextBoxKC
        colControlsBeltPulleys.Add(txtBoxInst)
        txtBoxInst.IsReadOnly = False
        txtBoxInst.Text = ""
        txtBoxInst.Top = columnY : txtBoxInst.Left = columnLeft
        txtBoxInst.Width = defaultWidth : txtBoxInst.Height = defaultHeight
        With txtBoxInst
            .Components.Add(objPulley01)
            ' The label reads Pitch_Diameter but the box binds to the Diameter_Pitch member of
            ' objPulley01; the label's PropertyName and the binding name differ.
            .PropertyName = "Diameter_Pitch"
            .TabIndex = 1
        End With


        columnY = columnY + columnSpacingY
        columnY = columnY + 10

        instLabel = New LabelKC
        colControlsBeltPulleys.Add(instLabel)
        instLabel.Text = objOptions.Language.Outside_Diameter.ToString + ":"
        instLabel.PropertyName = "Outside_Diameter"
        instLabel.Left = columnLeft - columnRight
        instLabel.Top = columnY + 3

        Dim txtBoxPropInst3 As TextBoxKC
        txtBoxPropInst3 = New TextBoxKC
        colControlsBeltPulleys.Add(txtBoxPropInst3)
        ' The outside diameter box is read-only and bound to Pulley_OD, so it shows that value
        ' without taking input.
        txtBoxPropInst3.IsReadOnly = True
        txtBoxPropInst3.Text = ""
        txtBoxPropInst3.Top = columnY : txtBoxPropInst3.Left = columnLeft
        txtBoxPropInst3.Width = defaultWidth : txtBoxPropInst3.Height = defaultHeight
        With txtBoxPropInst3
            .Components.Add(objPulley01)
            .PropertyName = "Pulley_OD"
            .TabIndex = 1
        End With

        columnY = columnY + columnSpacingY
        columnY = columnY + 10

        ' These sizes define the side buttons. Each is 14 wide and 70 tall, placed 18 in from the
        ' form's right edge, and the first starts at a top of 24.
        Dim gw As Short = 18 : Dim gh As Short = 70
        Dim gtw As Short = 14 : Dim gth As Short = 24
        ' btnCADBeltPulley is an existing module-level button bound to objFormControls rather than
        ' the pulley. Its UniqueName matches the UniqueName of the CAD tab strip.
        colControlsBeltPulleys.Add(btnCADBeltPulley)
        With btnCADBeltPulley
            .Left = Form1.Width - gw : .Top = gth
            .Width = gtw : .Height = gh
            .Text = objOptions.Language.CAD.ToString + ":"
            .PropertyName = "CAD"
            .Components.Add(objFormControls)
            .UniqueName = "BeltPulleyCAD"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            ' DirectionVertical draws the caption top to bottom so it fits the narrow button.
            .Alignment = StringFormatFlags.DirectionVertical
        End With
        ' gth moves down by one button height after each button, stacking them. CAD sits at 24 and
        ' Hub at 94, and the next free slot is 164.
        gth += gh

        colControlsBeltPulleys.Add(btnHubBeltPulley)
        With btnHubBeltPulley
            .Left = Form1.Width - gw : .Top = gth
            .Width = gtw : .Height = gh
            .Text = objOptions.Language.Hub.ToString + ":"
            .PropertyName = "Hub"
            .Components.Add(objFormControls)
            .UniqueName = "BeltPulleyHub"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            .Alignment = StringFormatFlags.DirectionVertical
        End With
        gth += gh
    End Sub

    ''' <summary>
    ''' Sets up the CAD panel. The shared tab strip gets a Create and an Annotate tab, and the
    ''' create-in-CAD button is placed below it.
    ''' </summary>
    Public Sub CreateControlsBeltPulleysCAD()
        colBeltPulleysExpCAD.Add(myBeltPulleyTabCAD)
        With myBeltPulleyTabCAD
            ' Each TabKC shows its localized Name, while PropertyName holds a fixed identifier
            ' that does not change with the language.
            Dim tabBeltPulleysCreate As New TabKC With {
                .Name = objOptions.Language.Create,
                .PropertyName = "Create"
            }
            .colTabs.Add(tabBeltPulleysCreate)
            Dim tabBeltPulleysAnnotate As New TabKC With {
                .Name = objOptions.Language.Annotate,
                .PropertyName = "Annotate"
            }
            .colTabs.Add(tabBeltPulleysAnnotate)
            .UniqueName = "BeltPulleyCAD"
            .Top = 26 : .Height = 20
            .Left = intFormWidthStandard(1)
            ' The strip spans from the panel's left edge to 10 short of its right edge. With
            ' widths 200 and 600 it is 390 wide.
            .Width = (intFormWidthStandard(2) - intFormWidthStandard(1)) - 10
            .TextCentered = True
        End With

        Dim col As Short
        col = intFormWidthStandard(1)

        columnY = 90
        colBeltPulleysExpCAD.Add(btnBeltPulleyCreateInCAD)
        With btnBeltPulleyCreateInCAD
            ' The button shows one image when enabled and a different one when disabled; both come
            ' from the form's ImageList1.
            .Image = Form1.ImageList1.Images(0)
            .ImageDisabled = Form1.ImageList1.Images(6)
            ' The button sits 100 to the right of the panel edge at the fixed height 90,
            ' independent of the rows on other panels.
            .Left = col + 100
            .Top = columnY
            .Width = 37
            .Height = 27
            .FontStyle = FontStyle.Regular
            .UniqueName = "btnBeltPulleyCreateInCAD"
        End With
    End Sub

    ''' <summary>
    ''' Builds the annotate panel as a property grid on the left, with a column of four text buttons
    ''' centered in the remaining space.
    ''' </summary>
    Public Sub CreateControlsBeltPulleysAnnotate()
        ' This adds the same tab instance the CAD builder configured, so both panels show one
        ' strip. If this sub runs alone, without the CAD builder, the tab keeps its default
        ' settings.
        colBeltPulleysExpAnnotate.Add(myBeltPulleyTabCAD)

        Dim propGridBeltPulleyAnno As New PropertyGridKC
        colBeltPulleysExpAnnotate.Add(propGridBeltPulleyAnno)
        With propGridBeltPulleyAnno
            .Left = intFormWidthStandard(1)
            .Width = 225
            .Top = 50
            ' Height is computed from the Top assigned just above, giving 500 - 50 - 10 = 440.
            .Height = 500 - .Top - 10
        End With

        Dim col As Short
        col = intFormWidthStandard(1)

        columnY = 90

        ' The first button starts four row steps below 90. With columnSpacingY 25 that is 190, and
        ' each later button is three steps (75) further down: 265, 340 and 415.
        columnY = columnY + columnSpacingY
        columnY = columnY + columnSpacingY
        columnY = columnY + columnSpacingY
        columnY = columnY + columnSpacingY


        col = intFormWidthStandard(1) + propGridBeltPulleyAnno.Width
        ' The value is the midpoint between the grid's right edge and the panel's right edge. With
        ' widths 200 and 600 it is (425 + 600) / 2 = 512.5, which becomes 512 when stored in the
        ' Short.
        col = (col + intFormWidthStandard(2)) / 2
        ' Shifts the column left by 65, so in the example the buttons start at 447.
        col = col - 35 - 30

        Dim btn As New ButtonTxtKC
        colBeltPulleysExpAnnotate.Add(btn)
        With btn
            ' Text1 and Text2 give the button its two caption lines. These captions are fixed
            ' strings rather than entries from objOptions.Language.
            .Text1 = "Load Default"
            .Text2 = "Annotation"
            .Width = 90
            .Height = 36
            ' The annotate buttons bind to objFormControls rather than the pulley. PropertyName
            ' and UniqueName carry the same identifier on each of them.
            .Components.Add(objFormControls)
            .PropertyName = "btnBeltPulleysLoadDefaultAnno"
            .UniqueName = "btnBeltPulleysLoadDefaultAnno"
            .Left = col
            .Top = columnY
        End With

        columnY = columnY + columnSpacingY
        columnY = columnY + columnSpacingY
        columnY = columnY + columnSpacingY

        Dim btn2 As New ButtonTxtKC
        colBeltPulleysExpAnnotate.Add(btn2)
        With btn2
            ' The buttons share one Left, so they form a single column with equal gaps of three
            ' row steps.
            .Text1 = "Save as"
            .Text2 = "Default"
            .Width = 90 : .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnBeltPulleysSaveasDefault"
            .UniqueName = "btnBeltPulleysSaveasDefault"
            .Left = col
            .Top = columnY
        End With

        columnY = columnY + columnSpacingY
        columnY = columnY + columnSpacingY
        columnY = columnY + columnSpacingY

        Dim btn3 As New ButtonTxtKC
        colBeltPulleysExpAnnotate.Add(btn3)
        With btn3
            ' Both insert buttons use the same 90 by 36 size as the others, so the captions must
            ' fit two short lines.
            .Text1 = "Insert as"
            .Text2 = "Table"
            .Width = 90
            .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnBeltPulleysInsertasTable"
            .UniqueName = "btnBeltPulleysInsertasTable"
            .Left = col
            .Top = columnY
        End With

        columnY = columnY + columnSpacingY
        columnY = columnY + columnSpacingY
        columnY = columnY + columnSpacingY

        Dim btn4 As New ButtonTxtKC
        colBeltPulleysExpAnnotate.Add(btn4)
        ' This is the last button, and the sub returns without moving the cursor past it.
        With btn4
            .Text1 = "Insert as"
            .Text2 = "Text"
            .Width = 90
            .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnBeltPulleysInsertasText"
            .UniqueName = "btnBeltPulleysInsertasText"
            .Left = col
            .Top = columnY
        End With

    End Sub

End Module
