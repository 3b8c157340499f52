' Builds the sprocket screen's controls as objects stored in module-level collections, placed by a
' shared running Y counter (columnY) and fixed X offsets. CreateControlsSprockets first runs the
' CAD, Annotate and Hub builders, then refills colControlsSprocket with a left column of inputs, a
' right column of read-only boxes and two vertical side buttons. Input controls are tied to
' DefaultGTX.objSprocket01 through Components.Add plus a PropertyName key, while buttons and the
' create-mode combo are tied to objFormControls instead. Each builder resets columnY before its
' own layout, so none depends on where another left it. The tab strip mySprocketsTabCAD gets its
' two tabs in CreateControlsSprocketsCAD and is then added to the Annotate collection as well, so
' the CAD builder must run first.
Imports GearTrax.Default1
Partial Module CreateControls

    ''' <summary>
    ''' Runs the three sub-builders before touching colControlsSprocket, so its Clear below does not
    ''' remove anything they added to their own collections.
    ''' </summary>
    Public Sub CreateControlsSprockets()
        CreateControlsSprocketsCAD()
        CreateControlsSprocketsAnnotate()
        CreateControlsSprocketsHub()

        ' Clearing first means a repeated call rebuilds the list instead of appending a second set
        ' of controls; the Clear is skipped when the collection is Nothing.
        If colControlsSprocket IsNot Nothing Then colControlsSprocket.Clear()

        ' Left column layout: labels sit at intLabelSpacingX - intX0 = 210 - 160 = 50 and same-row
        ' inputs at 210, starting at Y 60.
        Dim intLabelSpacingX As Short = 210
        columnY = 60
        Dim intX0 As Short = 160

        '  Chain Number Input
        Dim lblChainNumInput As New LabelKC
        colControlsSprocket.Add(lblChainNumInput)
        ' Label text comes from the language table with a colon appended; its PropertyName matches
        ' the key of the input it labels.
        lblChainNumInput.Text = objOptions.Language.Chain_Number.ToString & ":"
        lblChainNumInput.PropertyName = "Chain_Number"
        ' The 3-pixel nudge lowers label text to line up with the input box drawn at columnY on
        ' the same row.
        lblChainNumInput.Top = columnY + 3
        lblChainNumInput.Left = intLabelSpacingX - intX0
        ' Advancing columnY here puts the chain number combo on its own row under its label, at
        ' the label's X of 50 rather than 210, which leaves room for its triple width.
        columnY += columnSpacingY
        Dim cboChainNumInput As New ComboBoxKC
        colControlsSprocket.Add(cboChainNumInput)
        Dim lblNumberInput As LabelKC
        Dim numNumberInput As NumericUpDownBoxKC
        Dim lblUnitsInput As LabelKC
        Dim cboUnitsInput As ComboBoxKC
        Dim lblNumberStrandsInput As LabelKC
        Dim numNumberStrandsInput As NumericUpDownBoxKC
        Dim lblChainSeriesInput As LabelKC
        Dim cboChainSeriesInput As ComboBoxKC
        Dim lblChainPitchInput As LabelKC
        Dim txtChainPitchInput As TextBoxKC
        Dim lblRollerDiameterInput As LabelKC
        Dim txtRollerDiameterInput As TextBoxKC
        Dim lblSprocketWidthInput As LabelKC
        Dim txtSprocketWidthInput As TextBoxKC
        Dim lblWidthModifierInput As LabelKC
        Dim txtWidthModifierInput As TextBoxKC
        Dim lblChamferWidthInput As LabelKC
        Dim txtChamferWidthInput As TextBoxKC
        Dim lblChamferDepthInput As LabelKC
        Dim txtChamferDepthInput As TextBoxKC
        Dim lblDiameterPitchInput As LabelKC
        Dim txtDiameterPitchInput As TextBoxKC
        Dim lblOutsideDiamterInput As LabelKC
        Dim txtOutsideDiameterInput As TextBoxKC
        ' Declared as Object because the units loop iterates the array returned by Enum.GetValues.
        Dim ciUnit As Object

        With cboChainNumInput
            .Left = intLabelSpacingX - intX0
            .Top = columnY
            .Width = defaultWidth * 3
            .Height = defaultHeight
            .Items.Clear()
            Dim cn As Object
            ' Adds one item per value of Sprocket.ChainNumber; the items are the enum values
            ' themselves, not strings, so the displayed text is each value's ToString.
            For Each cn In [Enum].GetValues(GetType(Sprocket.ChainNumber))
                .Items.Add(cn)
            Next
            ' Links the combo to DefaultGTX.objSprocket01, with PropertyName supplying the key for
            ' that link.
            .Components.Add(DefaultGTX.objSprocket01)
            .PropertyName = "Chain_Number"
            .FontStyle = FontStyle.Regular
        End With
        ' Row gap is one columnSpacingY plus 10 extra pixels before the teeth row.
        columnY += columnSpacingY
        columnY += 10

        '  Number of Teeth Input
        lblNumberInput = New LabelKC
        colControlsSprocket.Add(lblNumberInput)
        lblNumberInput.Text = objOptions.Language.Number_of_Teeth.ToString & ":"
        lblNumberInput.PropertyName = "Number_of_Teeth"
        lblNumberInput.Left = intLabelSpacingX - intX0
        lblNumberInput.Top = columnY + 3
        numNumberInput = New NumericUpDownBoxKC
        colControlsSprocket.Add(numNumberInput)
        numNumberInput.IsReadOnly = False
        ' The teeth box starts at 20 and is editable, unlike the right-column boxes.
        numNumberInput.intValue = 20
        ' Same row as its label: label at X 50, box at X 210, both at the current columnY (label 3
        ' pixels lower).
        numNumberInput.Left = intLabelSpacingX
        numNumberInput.Top = columnY
        numNumberInput.Width = defaultWidth
        numNumberInput.Height = defaultHeight
        With numNumberInput
            .Components.Add(DefaultGTX.objSprocket01)
            .PropertyName = "Number_of_Teeth"
        End With
        columnY += columnSpacingY
        columnY += 5

        '  Sprocket units
        lblUnitsInput = New LabelKC
        colControlsSprocket.Add(lblUnitsInput)
        lblUnitsInput.Text = objOptions.Language.Units.ToString & ":"
        lblUnitsInput.PropertyName = "Units"
        lblUnitsInput.Top = columnY + 3
        lblUnitsInput.Left = intLabelSpacingX - intX0
        cboUnitsInput = New ComboBoxKC
        colControlsSprocket.Add(cboUnitsInput)
        With cboUnitsInput
            .Left = intLabelSpacingX
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Items.Clear()
            ' Fills the units combo from the ciUnits enum, one item per value.
            For Each ciUnit In [Enum].GetValues(GetType(ciUnits))
                .Items.Add(ciUnit)
            Next
            .Components.Add(DefaultGTX.objSprocket01)
            .PropertyName = "Units"
            .FontStyle = FontStyle.Regular
        End With
        ' Two full row spacings leave a blank row before the checkbox.
        columnY += columnSpacingY
        columnY += columnSpacingY

        '  Pointed Tooth
        Dim chkPointedTooth As New CheckBoxKC
        colControlsSprocket.Add(chkPointedTooth)
        chkPointedTooth.Left = intLabelSpacingX - intX0
        chkPointedTooth.Top = columnY
        ' The checkbox text is a fixed English string rather than a language-table entry like the
        ' labels.
        chkPointedTooth.Text = "Pointed Tooth"
        chkPointedTooth.Width = defaultWidth * 2
        ' A fixed height of 12 is used here instead of defaultHeight.
        chkPointedTooth.Height = 12
        With chkPointedTooth
            .Components.Add(DefaultGTX.objSprocket01)
            .PropertyName = "Pointed_Tooth"
        End With
        columnY += columnSpacingY
        columnY += columnSpacingY

        '  chkDoublePitchSingleDuty
        colControlsSprocket.Add(chkDoublePitchSingleDuty)
        With chkDoublePitchSingleDuty
            .Left = intLabelSpacingX - intX0
            .Top = columnY
            .Text = "Double Pitch Single Duty"
            .Width = defaultWidth * 2
            .Height = 12
            .Components.Add(DefaultGTX.objSprocket01)
            .PropertyName = "Double_Pitch_Single_Duty"
        End With
        columnY += columnSpacingY
        columnY += columnSpacingY

        '  Number of Strands Input
        lblNumberStrandsInput = New LabelKC
        colControlsSprocket.Add(lblNumberStrandsInput)
        lblNumberStrandsInput.Text = objOptions.Language.Number_of_Strands.ToString & ":"
        lblNumberStrandsInput.PropertyName = "Number_of_Strands"
        lblNumberStrandsInput.Left = intLabelSpacingX - intX0
        lblNumberStrandsInput.Top = columnY + 3
        numNumberStrandsInput = New NumericUpDownBoxKC
        colControlsSprocket.Add(numNumberStrandsInput)
        numNumberStrandsInput.IsReadOnly = False
        ' Strands also starts at 20, the same default as the tooth count.
        numNumberStrandsInput.intValue = 20
        numNumberStrandsInput.Left = intLabelSpacingX
        numNumberStrandsInput.Top = columnY
        numNumberStrandsInput.Width = defaultWidth
        numNumberStrandsInput.Height = defaultHeight
        With numNumberStrandsInput
            .Components.Add(DefaultGTX.objSprocket01)
            .PropertyName = "Number_of_Strands"
            ' TabIndex 3 is the only value set on a left-column input.
            .TabIndex = 3
        End With
        columnY += columnSpacingY
        columnY += columnSpacingY

        '  Chain Series Input
        lblChainSeriesInput = New LabelKC
        colControlsSprocket.Add(lblChainSeriesInput)
        lblChainSeriesInput.Text = objOptions.Language.Chain_Series.ToString & ":"
        lblChainSeriesInput.PropertyName = "Chain_Series"
        lblChainSeriesInput.Top = columnY + 3
        lblChainSeriesInput.Left = intLabelSpacingX - intX0
        ' Same label-above-combo pattern as chain number: the combo goes on the next row at X 50
        ' with triple width.
        columnY += columnSpacingY
        cboChainSeriesInput = New ComboBoxKC
        colControlsSprocket.Add(cboChainSeriesInput)
        With cboChainSeriesInput
            .Left = intLabelSpacingX - intX0
            .Top = columnY
            .Width = defaultWidth * 3
            .Height = defaultHeight
            .Items.Clear()
            ' One item per value of Sprocket.Series, added as enum values.
            For Each csName As Object In [Enum].GetValues(GetType(Sprocket.Series))
                .Items.Add(csName)
            Next
            .Components.Add(DefaultGTX.objSprocket01)
            .PropertyName = "Chain_Series"
            .FontStyle = FontStyle.Regular
        End With
        columnY += columnSpacingY
        columnY += 10

        ' Switches to the right column: labels at 500 - 120 = 380, boxes at 500, starting at Y 80
        ' instead of 60.
        intLabelSpacingX = 500
        columnY = 80
        intX0 = 120
        '  chain pitch input
        lblChainPitchInput = New LabelKC
        colControlsSprocket.Add(lblChainPitchInput)
        lblChainPitchInput.Text = objOptions.Language.Chain_Pitch.ToString & ":"
        lblChainPitchInput.PropertyName = "Chain_Pitch"
        lblChainPitchInput.Left = intLabelSpacingX - intX0
        lblChainPitchInput.Top = columnY + 3
        txtChainPitchInput = New TextBoxKC
        colControlsSprocket.Add(txtChainPitchInput)
        ' Right-column boxes are read-only and start empty; each row below repeats this pattern
        ' with a 10-pixel extra gap after it.
        txtChainPitchInput.IsReadOnly = True
        txtChainPitchInput.Text = ""
        txtChainPitchInput.Top = columnY
        txtChainPitchInput.Left = intLabelSpacingX
        txtChainPitchInput.Width = defaultWidth
        txtChainPitchInput.Height = defaultHeight
        With txtChainPitchInput
            .Components.Add(DefaultGTX.objSprocket01)
            .PropertyName = "Chain_Pitch"
        End With
        columnY += columnSpacingY
        columnY += 10

        '  txtDiameterRollerInput
        lblRollerDiameterInput = New LabelKC
        colControlsSprocket.Add(lblRollerDiameterInput)
        lblRollerDiameterInput.Text = objOptions.Language.Roller_Diameter.ToString & ":"
        lblRollerDiameterInput.PropertyName = "Roller_Diameter"
        lblRollerDiameterInput.Left = intLabelSpacingX - intX0
        lblRollerDiameterInput.Top = columnY + 3
        txtRollerDiameterInput = New TextBoxKC
        colControlsSprocket.Add(txtRollerDiameterInput)
        txtRollerDiameterInput.IsReadOnly = True
        txtRollerDiameterInput.Text = ""
        txtRollerDiameterInput.Top = columnY
        txtRollerDiameterInput.Left = intLabelSpacingX
        txtRollerDiameterInput.Width = defaultWidth
        txtRollerDiameterInput.Height = defaultHeight
        With txtRollerDiameterInput
            .Components.Add(DefaultGTX.objSprocket01)
            .PropertyName = "Roller_Diameter"
            ' Several right-column boxes share TabIndex 1.
            .TabIndex = 1
        End With
        columnY += columnSpacingY
        columnY += 10

        '  txtWidthSprocketInput
        lblSprocketWidthInput = New LabelKC
        colControlsSprocket.Add(lblSprocketWidthInput)
        lblSprocketWidthInput.Text = objOptions.Language.Sprocket_Width.ToString & ":"
        lblSprocketWidthInput.PropertyName = "Sprocket_Width"
        lblSprocketWidthInput.Left = intLabelSpacingX - intX0
        lblSprocketWidthInput.Top = columnY + 3
        txtSprocketWidthInput = New TextBoxKC
        colControlsSprocket.Add(txtSprocketWidthInput)
        txtSprocketWidthInput.IsReadOnly = True
        txtSprocketWidthInput.Text = ""
        txtSprocketWidthInput.Top = columnY
        txtSprocketWidthInput.Left = intLabelSpacingX
        txtSprocketWidthInput.Width = defaultWidth
        txtSprocketWidthInput.Height = defaultHeight
        With txtSprocketWidthInput
            .Components.Add(DefaultGTX.objSprocket01)
            .PropertyName = "Sprocket_Width"
            .TabIndex = 1
        End With
        columnY += columnSpacingY
        columnY += 10

        '  txtChamferWidthInput
        lblChamferWidthInput = New LabelKC
        colControlsSprocket.Add(lblChamferWidthInput)
        lblChamferWidthInput.Text = objOptions.Language.Chamfer_Width.ToString & ":"
        lblChamferWidthInput.PropertyName = "Chamfer_Width"
        lblChamferWidthInput.Left = intLabelSpacingX - intX0
        lblChamferWidthInput.Top = columnY + 3
        txtChamferWidthInput = New TextBoxKC
        colControlsSprocket.Add(txtChamferWidthInput)
        txtChamferWidthInput.IsReadOnly = True
        txtChamferWidthInput.Text = ""
        txtChamferWidthInput.Top = columnY
        txtChamferWidthInput.Left = intLabelSpacingX
        txtChamferWidthInput.Width = defaultWidth
        txtChamferWidthInput.Height = defaultHeight
        With txtChamferWidthInput
            .Components.Add(DefaultGTX.objSprocket01)
            ' The box uses the key "Sprocket_Chamfer_Width" while its label uses "Chamfer_Width",
            ' so label and box keys differ here and cannot be derived from each other.
            .PropertyName = "Sprocket_Chamfer_Width"
            .TabIndex = 1
        End With
        columnY += columnSpacingY
        columnY += 10

        '  txtChamferDepthInput
        lblChamferDepthInput = New LabelKC
        colControlsSprocket.Add(lblChamferDepthInput)
        lblChamferDepthInput.Text = objOptions.Language.Chamfer_Depth.ToString & ":"
        lblChamferDepthInput.PropertyName = "Chamfer_Depth"
        lblChamferDepthInput.Left = intLabelSpacingX - intX0
        lblChamferDepthInput.Top = columnY + 3
        txtChamferDepthInput = New TextBoxKC
        colControlsSprocket.Add(txtChamferDepthInput)
        txtChamferDepthInput.IsReadOnly = True
        txtChamferDepthInput.Text = ""
        txtChamferDepthInput.Top = columnY
        txtChamferDepthInput.Left = intLabelSpacingX
        txtChamferDepthInput.Width = defaultWidth
        txtChamferDepthInput.Height = defaultHeight
        With txtChamferDepthInput
            .Components.Add(DefaultGTX.objSprocket01)
            ' Again the box key carries a Sprocket_ prefix that the label key does not.
            .PropertyName = "Sprocket_Chamfer_Depth"
            .TabIndex = 1
        End With
        columnY += columnSpacingY
        columnY += 10

        '  txtPitchDiameterInput
        lblDiameterPitchInput = New LabelKC
        colControlsSprocket.Add(lblDiameterPitchInput)
        lblDiameterPitchInput.Text = objOptions.Language.Pitch_Diameter.ToString & ":"
        lblDiameterPitchInput.PropertyName = "Pitch_Diameter"
        lblDiameterPitchInput.Left = intLabelSpacingX - intX0
        lblDiameterPitchInput.Top = columnY + 3
        txtDiameterPitchInput = New TextBoxKC
        colControlsSprocket.Add(txtDiameterPitchInput)
        txtDiameterPitchInput.IsReadOnly = True
        txtDiameterPitchInput.Text = ""
        txtDiameterPitchInput.Top = columnY
        txtDiameterPitchInput.Left = intLabelSpacingX
        txtDiameterPitchInput.Width = defaultWidth
        txtDiameterPitchInput.Height = defaultHeight
        With txtDiameterPitchInput
            .Components.Add(DefaultGTX.objSprocket01)
            ' Box key "Diameter_Pitch" reverses the word order of the label key "Pitch_Diameter".
            .PropertyName = "Diameter_Pitch"
            .TabIndex = 1
        End With
        columnY += columnSpacingY
        columnY += 10

        '  txtOutsideDiameterInput
        lblOutsideDiamterInput = New LabelKC
        colControlsSprocket.Add(lblOutsideDiamterInput)
        lblOutsideDiamterInput.Text = objOptions.Language.Outside_Diameter.ToString & ":"
        lblOutsideDiamterInput.PropertyName = "Outside_Diameter"
        lblOutsideDiamterInput.Left = intLabelSpacingX - intX0
        lblOutsideDiamterInput.Top = columnY + 3
        txtOutsideDiameterInput = New TextBoxKC
        colControlsSprocket.Add(txtOutsideDiameterInput)
        txtOutsideDiameterInput.IsReadOnly = True
        txtOutsideDiameterInput.Text = ""
        txtOutsideDiameterInput.Top = columnY
        txtOutsideDiameterInput.Left = intLabelSpacingX
        txtOutsideDiameterInput.Width = defaultWidth
        txtOutsideDiameterInput.Height = defaultHeight
        With txtOutsideDiameterInput
            .Components.Add(DefaultGTX.objSprocket01)
            ' The outside-diameter box key also differs from its label key by a Sprocket_ prefix.
            .PropertyName = "Sprocket_Outside_Diameter"
            .TabIndex = 1
        End With
        columnY += columnSpacingY
        columnY += 10

        ' Side buttons sit at Form1.Width - 18 with width 14 and height 70; the first starts at
        ' top 24.
        Dim sideMarginTop As Short = 18
        Dim sideButtonHeight As Short = 70
        Dim sideButtonWidth As Short = 14
        Dim sideButtonTop As Short = 24

        '  btnCADsprocket
        colControlsSprocket.Add(btnCADsprocket)
        With btnCADsprocket
            .Left = Form1.Width - sideMarginTop
            .Top = sideButtonTop
            .Width = sideButtonWidth
            .Height = sideButtonHeight
            .Text = "CAD"
            ' Side buttons are tied to objFormControls rather than the sprocket object, and
            ' identified by UniqueName.
            .Components.Add(objFormControls)
            .UniqueName = "SprocketCAD"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            ' DirectionVertical draws the caption vertically to fit the 14-pixel-wide button.
            .Alignment = StringFormatFlags.DirectionVertical
        End With
        ' Stacks the next button directly below: 24 + 70 gives the Hub button top 94.
        sideButtonTop += sideButtonHeight

        '  btnSprocketHub
        colControlsSprocket.Add(btnHubSprocket)
        With btnHubSprocket
            .Left = Form1.Width - sideMarginTop
            .Top = sideButtonTop
            .Width = sideButtonWidth
            .Height = sideButtonHeight
            .Text = "Hub"
            .Components.Add(objFormControls)
            .UniqueName = "SprocketHub"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            .Alignment = StringFormatFlags.DirectionVertical
        End With
        ' Leaves sideButtonTop at 164 for any later side button; nothing else in this method reads
        ' it.
        sideButtonTop += sideButtonHeight
    End Sub
    ''' <summary>
    ''' Fills colSprocketExpAnnotate with the shared tab strip, a property grid and four text
    ''' buttons stacked in one column to the right of the grid.
    ''' </summary>
    Public Sub CreateControlsSprocketsAnnotate()
        ' The same tab strip object already filled by CreateControlsSprocketsCAD is added here
        ' too, so the Create and Annotate tabs appear in both sets.
        colSprocketExpAnnotate.Add(mySprocketsTabCAD)

        Dim controlLeft As Short
        Dim controlWidth As Short

        Dim propGridCADSprocket As New PropertyGridKC
        colSprocketExpAnnotate.Add(propGridCADSprocket)
        With propGridCADSprocket
            .Left = intFormWidthStandard(1)
            .Width = 225
            ' Integer division gives Top 500 \ 10 = 50 and Height 500 - 50 - 10 = 440.
            .Top = (500 \ 10)
            .Height = 500 - .Top - (500 \ 50)
        End With
        '' Annotate
        controlWidth = intFormWidthStandard(1)

        '' Load Default
        columnY = 90
        ' Starts at 90 and skips four rows before the first button.
        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY
        ' controlWidth becomes the grid's right edge, and controlLeft the midpoint between it and
        ' intFormWidthStandard(2), shifted left by 65; for example, 200 + 225 = 425 and 725 give
        ' (425 + 725) / 2 = 575, then 510.
        controlWidth = intFormWidthStandard(1) + propGridCADSprocket.Width
        ' The / operator yields a Double that is rounded when stored in the Short controlLeft.
        controlLeft = (controlWidth + intFormWidthStandard(2)) / 2
        controlLeft -= 35 + 30
        Dim buttonAnnoLoadDefault As New ButtonTxtKC
        colSprocketExpAnnotate.Add(buttonAnnoLoadDefault)
        With buttonAnnoLoadDefault
            .Text1 = "Load Default"
            .Text2 = "Annotation"
            .Width = 90
            .Height = 36
            .Components.Add(objFormControls)
            ' PropertyName and UniqueName carry the same key on each of these buttons.
            .PropertyName = "btnSprocketLoadDefaultAnno"
            .UniqueName = "btnSprocketLoadDefaultAnno"
            .Left = controlLeft
            .Top = columnY
        End With
        ' Three row spacings separate each 36-pixel-tall button from the next, all sharing
        ' controlLeft.
        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY
        Dim buttonSaveDefault As New ButtonTxtKC
        colSprocketExpAnnotate.Add(buttonSaveDefault)
        With buttonSaveDefault
            .Text1 = "Save as"
            .Text2 = "Default"
            .Width = 90
            .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnSprocketSaveasDefault"
            .UniqueName = "btnSprocketSaveasDefault"
            .Left = controlLeft
            .Top = columnY
        End With

        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        ' Insert-as-table button, same size and X as the buttons above.
        Dim buttonInsertasTable As New ButtonTxtKC
        colSprocketExpAnnotate.Add(buttonInsertasTable)
        With buttonInsertasTable
            .Text1 = "Insert as"
            .Text2 = "Table"
            .Width = 90
            .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnSprocketInsertasTable"
            .UniqueName = "btnSprocketInsertasTable"
            .Left = controlLeft
            .Top = columnY
        End With
        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        ' Last button in the column; columnY is not advanced after it.
        Dim buttonInsertasText As New ButtonTxtKC
        colSprocketExpAnnotate.Add(buttonInsertasText)
        With buttonInsertasText
            .Text1 = "Insert as"
            .Text2 = "Text"
            .Width = 90
            .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnSprocketInsertasText"
            .UniqueName = "btnSprocketInsertasText"
            .Left = controlLeft
            .Top = columnY
        End With
    End Sub
    ''' <summary>
    ''' Builds the tab strip and the CAD column: pattern label and combo, create-mode label and
    ''' combo, then the create button, each row below the previous one.
    ''' </summary>
    Public Sub CreateControlsSprocketsCAD()
        '' Tabs
        Dim controlWidth As Short
        colSprocketExpCAD.Add(mySprocketsTabCAD)
        With mySprocketsTabCAD
            Dim tabCreate As New TabKC
            ' Tab captions come from the language table while PropertyName stays a fixed English
            ' key.
            tabCreate.Name = objOptions.Language.Create
            tabCreate.PropertyName = "Create"
            .colTabs.Add(tabCreate)
            Dim tabAnnotate As New TabKC
            tabAnnotate.Name = objOptions.Language.Annotate
            tabAnnotate.PropertyName = "Annotate"
            .colTabs.Add(tabAnnotate)
            .UniqueName = "SprocketCAD"
            .Top = 26
            .Height = 20
            .Left = intFormWidthStandard(1)
            ' The strip spans from intFormWidthStandard(1) to 10 pixels short of
            ' intFormWidthStandard(2).
            .Width = intFormWidthStandard(2) - intFormWidthStandard(1) - 10
            .TextCentered = True
        End With

        '' Tooth Count
        controlWidth = intFormWidthStandard(1)

        '' CAD
        columnY = 90
        ' All CAD-column controls share the left edge intFormWidthStandard(1), starting at Y 90.
        Dim labelToothPatternCAD As New LabelKC
        colSprocketExpCAD.Add(labelToothPatternCAD)
        With labelToothPatternCAD
            .Text = objOptions.Language.Tooth_Pattern_in_CAD.ToString & ":"
            .PropertyName = "Tooth_Pattern_in_CAD"
            .Top = columnY
            .Left = controlWidth
        End With
        columnY += columnSpacingY
        Dim cboPattern As New ComboBoxKC
        colSprocketExpCAD.Add(cboPattern)
        With cboPattern
            .Left = controlWidth
            .Top = columnY
            .Width = defaultWidth * 2.2
            .Height = defaultHeight
            .Items.Clear()
            Dim patternName As Object
            ' One item per value of Sprocket.TeethToPattern, bound to the sprocket object.
            For Each patternName In [Enum].GetValues(GetType(Sprocket.TeethToPattern))
                .Items.Add(patternName)
            Next
            .Components.Add(DefaultGTX.objSprocket01)
            .PropertyName = "Teeth_To_Pattern"
        End With
        '' Create in CAD
        columnY += columnSpacingY * 2
        Dim labelCreateInCAD As New LabelKC
        colSprocketExpCAD.Add(labelCreateInCAD)
        With labelCreateInCAD
            .Text = objOptions.Language.Create_in_CAD.ToString & ":"
            .PropertyName = "Create_in_CAD"
            .Top = columnY
            .Left = controlWidth
        End With
        columnY += columnSpacingY


        ' cboSprocketCreate is a module-level instance, added rather than created here.
        colSprocketExpCAD.Add(cboSprocketCreate)
        With cboSprocketCreate
            .Left = controlWidth
            .Top = columnY
            .Width = defaultWidth * 2.2
            .Height = defaultHeight
            .Items.Clear()
            For Each namecreate As Object In [Enum].GetValues(GetType(SprocketCreateInCAD))
                .Items.Add(namecreate)
            Next
            ' Preselects the second enum value, so SprocketCreateInCAD must have at least two
            ' values or Items(1) throws.
            .Text = .Items(1).ToString
            ' Unlike the pattern combo, this one is tied to objFormControls, not the sprocket
            ' object.
            .Components.Add(objFormControls)
            .PropertyName = "SprocketCreateInCAD"
        End With

        columnY += columnSpacingY
        ' An extra 50 pixels below the combo row places the create button.
        columnY += 50
        colSprocketExpCAD.Add(btnSprocketCreateInCAD)
        With btnSprocketCreateInCAD
            ' Uses image 0 when enabled and image 6 when disabled, so Form1.ImageList1 must hold
            ' at least seven images.
            .Image = Form1.ImageList1.Images.Item(0)
            .ImageDisabled = Form1.ImageList1.Images.Item(6)
            ' The button is offset 100 pixels right of the column's left edge.
            .Left = controlWidth + 100
            .Top = columnY
            .Width = 37
            .Height = 27
            .UniqueName = "btnSprocketCreateInCAD"
        End With
    End Sub 'CreateControlsSprocketsCAD

End Module
