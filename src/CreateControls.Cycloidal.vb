' Builds the controls for the cycloidal screen: a main column of labels and inputs in
' colControlsCycloidal, plus two expansion sets, colCycloidalExpCAD and colCycloidalExpAnnotate.
' CreateControlsCycloidal first calls the two expansion builders, then rebuilds its own column top
' to bottom by advancing the module-level cursor columnY. Each input gets objCycloidalSet in its
' Components and a PropertyName string that pairs it with a member of that object; buttons get
' objFormControls and a UniqueName instead. The two expansion builders set columnY to 90
' themselves, so the main column must set its own starting row only after they return. The same
' myCycloidalTabCAD tab strip goes into both expansion collections, and it is configured only in
' the CAD builder.
Imports System.Windows.Forms

Partial Module CreateControls


    ''' <summary>
    ''' The order of calls matters: the expansion builders leave columnY pointing below their own
    ''' controls, and the main column then sets columnY back to 40. Both expansion builders run
    ''' before the Annotate set needs myCycloidalTabCAD, so the tab strip is already set up when it
    ''' is shared.
    ''' </summary>
    Public Sub CreateControlsCycloidal()

        CreateControlsCycloidalExpCAD()
        CreateControlsCycloidalExpAnnotate()

        ' Emptying the collection first means a second call rebuilds the column instead of
        ' appending a duplicate set of controls.
        If colControlsCycloidal IsNot Nothing Then colControlsCycloidal.Clear()

        ' Inputs sit at x = 210 and labels at 210 - 160 = 50, so every label occupies the
        ' 160-pixel band to the left of its input.
        Dim intLeft As Short = 210

        'labels are offset by this much:
        Dim labelOffset As Short = 160

        ' columnY is shared module state. It is set here rather than before the expansion calls
        ' because those calls overwrite it.
        columnY = 40

        'SET ============================================
        'label
        Dim lblSet As New LabelKC
        colControlsCycloidal.Add(lblSet)
        lblSet.Text = objOptions.Language.Type_of_Set.ToString & ":"
        lblSet.PropertyName = "Type_of_Set"
        ' The 3-pixel drop lines the label text up with the row's input box. Here the label gets a
        ' row of its own, because the combobox below is too wide to fit beside it.
        lblSet.Top = columnY + 3
        lblSet.Left = intLeft - labelOffset


        ' Advancing before the combobox puts the Set combobox on the next row, under its label.
        columnY += columnSpacingY

        'combobox
        Dim cboSet As New ComboBoxKC
        colControlsCycloidal.Add(cboSet)
        With cboSet
            ' The combobox starts at the label's x (50), not at intLeft. At three default widths
            ' it spans the label band and the input column.
            .Left = intLeft - labelOffset
            .Top = columnY
            .Width = defaultWidth * 3
            .Height = defaultHeight

            'Insert items in dropdown menu
            .Items.Clear()
            ' The enum values themselves are added, not their names as strings, so the selected
            ' item is a CycloidalSet.TypeOfSet value that the control can hand to objCycloidalSet.
            For Each item In [Enum].GetValues(GetType(CycloidalSet.TypeOfSet))
                .Items.Add(item)
            Next

            ' Adding objCycloidalSet to Components together with PropertyName is how the combobox
            ' is paired with the Type_of_Set member of the set object.
            .Components.Add(objCycloidalSet)
            .PropertyName = "Type_of_Set"
            .FontStyle = FontStyle.Regular
        End With

        columnY += columnSpacingY
        ' The 10 extra pixels separate the two full-width combobox groups from each other and from
        ' the numeric rows below.
        columnY += 10

        '================================================
        'TANGENCY
        'label
        Dim lblTangency As New LabelKC
        colControlsCycloidal.Add(lblTangency)
        lblTangency.Text = objOptions.Language.Type_of_Tangency.ToString & ":"
        lblTangency.PropertyName = "Type_of_Tangency"
        lblTangency.Top = columnY + 3
        lblTangency.Left = intLeft - labelOffset


        columnY += columnSpacingY

        'combobox
        Dim cboTangency As New ComboBoxKC
        colControlsCycloidal.Add(cboTangency)
        With cboTangency
            .Left = intLeft - labelOffset
            .Top = columnY
            .Width = defaultWidth * 3
            .Height = defaultHeight

            'Insert items in dropdown menu
            .Items.Clear()
            For Each item In [Enum].GetValues(GetType(CycloidalSet.CycloidTangency))
                .Items.Add(item)
            Next

            .Components.Add(objCycloidalSet)
            ' The input's PropertyName is "Tangency" while its label uses "Type_of_Tangency", so
            ' the label and input names are kept independently and need not match.
            .PropertyName = "Tangency"
            .FontStyle = FontStyle.Regular
        End With

        columnY += columnSpacingY
        columnY += 10

        'Lobes-----------------------------------------
        'label
        Dim lblLobes As New LabelKC
        colControlsCycloidal.Add(lblLobes)
        lblLobes.Text = objOptions.Language.Number_of_Lobes.ToString & ":"
        lblLobes.PropertyName = "Number_of_Lobes"
        lblLobes.Left = intLeft - labelOffset
        ' From here on each label and its input share one row: the label at x = 50 and the input
        ' at intLeft, with no columnY advance between them.
        lblLobes.Top = columnY + 3
        '=============================================
        'numericupdown
        Dim numLobes As New NumericUpDownBoxKC
        colControlsCycloidal.Add(numLobes)
        With numLobes
            .IsReadOnly = False
            ' The spinner starts at 12 lobes until objCycloidalSet supplies or receives a value
            ' through "intLobes".
            .intValue = 12
            .Left = intLeft
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objCycloidalSet)
            .PropertyName = "intLobes"
        End With
        columnY += columnSpacingY
        columnY += 5

        'RATIO==============================================================================
        'label
        Dim lblRatio As New LabelKC
        colControlsCycloidal.Add(lblRatio)
        lblRatio.Text = objOptions.Language.Ratio.ToString & ":"
        lblRatio.PropertyName = "Ratio"
        lblRatio.Left = intLeft - labelOffset
        lblRatio.Top = columnY + 3
        '=============================================
        'textbox
        Dim numRatio As New TextBoxKC
        colControlsCycloidal.Add(numRatio)
        With numRatio
            ' The Ratio box is read-only, so it only displays a value; the same holds for r1 and
            ' r2 further down.
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = intLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objCycloidalSet)
            .PropertyName = "Ratio"
        End With
        columnY += columnSpacingY
        columnY += 5


        'PITCH DIAMETER OF PINS========================================================
        'label
        colControlsCycloidal.Add(lblPitchDiameterofPins)
        ' This label is not created in this method. The same module-level object is added again
        ' and repositioned each time the column is rebuilt.
        With lblPitchDiameterofPins
            .Text = objOptions.Language.Pitch_Diameter_of_Pins.ToString & ":"
            .PropertyName = "Pitch_Diameter_of_Pins"
            .Left = intLeft - labelOffset
            .Top = columnY + 3
        End With
        '=============================================
        'textbox
        Dim numPitchDiameterofPins As New TextBoxKC
        colControlsCycloidal.Add(numPitchDiameterofPins)
        With numPitchDiameterofPins
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objCycloidalSet)
            .PropertyName = "Pitch_Diameter"
        End With
        columnY += columnSpacingY
        columnY += 5

        'Clearance========================================================
        'label
        Dim lblClearance As New LabelKC
        colControlsCycloidal.Add(lblClearance)
        ' The Clearance label is a fixed literal with no trailing colon, so unlike its neighbours
        ' it does not come from objOptions.Language and does not change with the language.
        lblClearance.Text = "Clearance"
        lblClearance.PropertyName = "Clearance"
        lblClearance.Left = intLeft - labelOffset
        lblClearance.Top = columnY + 3
        '=============================================
        'textbox
        Dim numClearance As New TextBoxKC
        colControlsCycloidal.Add(numClearance)
        With numClearance
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objCycloidalSet)
            .PropertyName = "Clearance"
        End With
        columnY += columnSpacingY
        ' Each single-row field advances by columnSpacingY plus 5, which gives a uniform pitch
        ' down the column.
        columnY += 5

        'PIN DIAMETER========================================================
        'label
        Dim lblPinDiameter As New LabelKC
        colControlsCycloidal.Add(lblPinDiameter)
        With lblPinDiameter
            .Text = objOptions.Language.Pin_Diameter.ToString & ":"
            .PropertyName = "Pin_Diameter"
            .Left = intLeft - labelOffset
            .Top = columnY + 3
        End With
        '=============================================
        'textbox
        Dim numPinDiameter As New TextBoxKC
        colControlsCycloidal.Add(numPinDiameter)
        With numPinDiameter
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objCycloidalSet)
            .PropertyName = "Pin_Diameter"
        End With
        columnY += columnSpacingY
        columnY += 5


        'ECCENTRIC RADIUS========================================================
        'label
        Dim lblEccentricRadius As New LabelKC
        colControlsCycloidal.Add(lblEccentricRadius)
        With lblEccentricRadius
            .Text = objOptions.Language.Eccentric_Radius.ToString & ":"
            .PropertyName = "Eccentric_Radius"
            .Left = intLeft - labelOffset
            .Top = columnY + 3
        End With
        '=============================================
        'textbox
        Dim numEcentricRadius As New TextBoxKC
        colControlsCycloidal.Add(numEcentricRadius)
        With numEcentricRadius
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objCycloidalSet)
            ' The input's PropertyName is "Eccentric_Radius", the same string as the label's,
            ' unlike Bore and Tangency.
            .PropertyName = "Eccentric_Radius"
        End With
        columnY += columnSpacingY
        columnY += 5

        'THICKNESS==============================================================================
        'label
        Dim lblThickness As New LabelKC
        colControlsCycloidal.Add(lblThickness)
        lblThickness.Text = objOptions.Language.Thickness.ToString & ":"
        lblThickness.PropertyName = "Thickness"
        lblThickness.Left = intLeft - labelOffset
        lblThickness.Top = columnY + 3
        '=============================================
        'textbox
        Dim txtThickness As New TextBoxKC
        colControlsCycloidal.Add(txtThickness)
        With txtThickness
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objCycloidalSet)
            .PropertyName = "Thickness"
        End With
        columnY += columnSpacingY
        columnY += 5


        'BORE DIAMETER==============================================================================
        'label
        Dim lblBore As New LabelKC
        colControlsCycloidal.Add(lblBore)
        lblBore.Text = objOptions.Language.Bore_Diameter.ToString & ":"
        lblBore.PropertyName = "Bore_Diameter"
        lblBore.Left = intLeft - labelOffset
        lblBore.Top = columnY + 3
        '=============================================
        'textbox
        Dim numBore As New TextBoxKC
        colControlsCycloidal.Add(numBore)
        With numBore
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objCycloidalSet)
            ' The input is paired with the member "Bore", while the label's PropertyName is
            ' "Bore_Diameter".
            .PropertyName = "Bore"
        End With
        columnY += columnSpacingY
        columnY += 5

        'r1==============================================================================
        'label
        Dim lblr1 As New LabelKC
        colControlsCycloidal.Add(lblr1)
        lblr1.Text = objOptions.Language.r1.ToString() & ":"
        lblr1.PropertyName = "r1"
        lblr1.Left = intLeft - labelOffset
        lblr1.Top = columnY + 3
        '=============================================
        'textbox
        Dim numr1 As New TextBoxKC
        colControlsCycloidal.Add(numr1)
        With numr1
            ' r1 is read-only like r2 and Ratio; only Pitch Diameter, Clearance, Pin Diameter,
            ' Eccentric Radius, Thickness and Bore take typed input.
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = intLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objCycloidalSet)
            .PropertyName = "r1"
        End With
        columnY += columnSpacingY
        columnY += 5

        'r2==============================================================================
        'label
        Dim lblr2 As New LabelKC
        colControlsCycloidal.Add(lblr2)
        lblr2.Text = objOptions.Language.r2.ToString() & ":"
        lblr2.PropertyName = "r2"
        lblr2.Left = intLeft - labelOffset
        lblr2.Top = columnY + 3
        '=============================================
        'textbox
        Dim numr2 As New TextBoxKC
        colControlsCycloidal.Add(numr2)
        With numr2
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = intLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objCycloidalSet)
            .PropertyName = "r2"
        End With
        columnY += columnSpacingY
        columnY += 5

        ' POINTS PER LOBE==============================================================================
        'label
        Dim lblPointsPerLobe As New LabelKC
        colControlsCycloidal.Add(lblPointsPerLobe)
        lblPointsPerLobe.Text = objOptions.Language.Points_per_Lobe.ToString() & ":"
        lblPointsPerLobe.PropertyName = "Points_per_Lobe"
        lblPointsPerLobe.Left = intLeft - labelOffset
        lblPointsPerLobe.Top = columnY + 3
        '=============================================
        'numericupdown
        Dim numPointsPerLobe As New NumericUpDownBoxKC
        colControlsCycloidal.Add(numPointsPerLobe)
        With numPointsPerLobe
            .IsReadOnly = False
            .intValue = 12
            .Left = intLeft
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objCycloidalSet)
            ' The PropertyName "intPointsPerLobes" must match the member of objCycloidalSet
            ' exactly as spelled, including the plural.
            .PropertyName = "intPointsPerLobes"
        End With
        columnY += columnSpacingY
        columnY += 5


        'UNITS------------------------------------------------------------------------------------
        'label
        Dim lblUnits As New LabelKC
        colControlsCycloidal.Add(lblUnits)
        lblUnits.Text = objOptions.Language.Units.ToString & ":"
        lblUnits.PropertyName = "Units"
        lblUnits.Top = columnY + 3
        lblUnits.Left = intLeft - labelOffset


        'combobox
        Dim cboUnits As New ComboBoxKC
        colControlsCycloidal.Add(cboUnits)
        With cboUnits
            ' Units is the one combobox placed beside its label at intLeft, at a single default
            ' width, rather than stacked full-width under it.
            .Left = intLeft
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight

            'Insert items in dropdown menu
            .Items.Clear()
            For Each item In [Enum].GetValues(GetType(ciUnits))
                .Items.Add(item)
            Next

            .Components.Add(objCycloidalSet)
            .PropertyName = "Units"
            .FontStyle = FontStyle.Regular
        End With

        '================================================================
        Dim buttonPanelLeft As Short = 18
        ' The button is vertical, so buttonPanelWidth (70) becomes its height and buttonSmallWidth
        ' (14) its width.
        Dim buttonPanelWidth As Short = 70
        Dim buttonSmallWidth As Short = 14
        Dim buttonPanelTop As Short = 24

        'Button for CAD
        colControlsCycloidal.Add(btnCADcycloidal)
        With btnCADcycloidal
            ' The button is pinned 18 pixels in from the form's right edge using Form1.Width at
            ' the moment this runs, so it is not repositioned here if the form is later resized.
            .Left = Form1.Width - buttonPanelLeft
            .Top = buttonPanelTop
            .Width = buttonSmallWidth
            .Height = buttonPanelWidth
            .Text = "CAD"
            ' The CAD button is paired with objFormControls rather than the cycloidal set. Its
            ' UniqueName "CycloidalCAD" matches the UniqueName given to myCycloidalTabCAD, which
            ' ties the button to that expansion.
            .Components.Add(Module1.objFormControls)
            .UniqueName = "CycloidalCAD"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            ' DirectionVertical makes the "CAD" text run down the narrow 14×70 button.
            .Alignment = StringFormatFlags.DirectionVertical
        End With
        buttonPanelTop += buttonPanelWidth
    End Sub

    ''' <summary>
    ''' Builds the Annotate expansion: the shared tab strip, a property grid on the left, and four
    ''' stacked buttons centred in the space to the grid's right.
    ''' </summary>
    Sub CreateControlsCycloidalExpAnnotate()
        colCycloidalExpAnnotate.Clear()

        ' myCycloidalTabCAD is configured in CreateControlsCycloidalExpCAD, so that builder must
        ' run before this collection is shown; CreateControlsCycloidal calls it first.
        colCycloidalExpAnnotate.Add(myCycloidalTabCAD)

        '==============================================================================
        'propertygrid
        Dim propgridAnnotate As New PropertyGridKC
        colCycloidalExpAnnotate.Add(propgridAnnotate)
        With propgridAnnotate
            .Left = intFormWidthStandard(1)
            .Width = 225
            .Top = 50
            ' Height works out to 500 - 50 - 10 = 440, so the grid's bottom stays 10 pixels above
            ' y = 500.
            .Height = 500 - .Top - 10
        End With

        Dim intLeft As Short = intFormWidthStandard(1)
        columnY = 90
        columnY += columnSpacingY
        columnY += columnSpacingY
        ' The buttons start three rows below y = 90, which leaves room under the tab strip.
        columnY += columnSpacingY

        intLeft = intFormWidthStandard(1) + propgridAnnotate.Width
        ' Takes the midpoint between the grid's right edge and intFormWidthStandard(2). For
        ' example, with 400 and 900 the right edge is 625, and (625 + 900) / 2 = 762.5, which
        ' rounds to 762 when stored in the Short.
        intLeft = (intLeft + intFormWidthStandard(2)) / 2
        ' Shifting left by 55 from that midpoint sets the 90-wide buttons' left edge. In the
        ' example, 762 - 55 = 707.
        intLeft = intLeft - 35 - 20

        'LOAD DEFAULT ANNOTATION\=================================================
        Dim btnCycloidalLoadDefaultAnno As New ButtonTxtKC
        ' Each button is paired with objFormControls, and its PropertyName and UniqueName carry
        ' the same string.
        colCycloidalExpAnnotate.Add(btnCycloidalLoadDefaultAnno)
        With btnCycloidalLoadDefaultAnno
            .Text1 = "Load Default"
            .Text2 = "Annotation"
            .Width = 90
            .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnCycloidalLoadDefaultAnno"
            .UniqueName = "btnCycloidalLoadDefaultAnno"
            .Left = intLeft
            .Top = columnY
        End With
        columnY += columnSpacingY
        columnY += columnSpacingY
        ' Three row spacings between buttons leave a gap above and below each 36-pixel-high,
        ' two-line button.
        columnY += columnSpacingY

        'SAVE AS DEFAULT\=================================================
        Dim btnCycloidalSaveasDefault As New ButtonTxtKC
        colCycloidalExpAnnotate.Add(btnCycloidalSaveasDefault)
        With btnCycloidalSaveasDefault
            .Text1 = "Save as"
            .Text2 = "Default"
            .Width = 90
            .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnCycloidalSaveasDefault"
            .UniqueName = "btnCycloidalSaveasDefault"
            .Left = intLeft
            .Top = columnY
        End With
        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        'INSERT AS TABLE\=================================================
        Dim btnCycloidalInsertasTable As New ButtonTxtKC
        colCycloidalExpAnnotate.Add(btnCycloidalInsertasTable)
        With btnCycloidalInsertasTable
            .Text1 = "Insert as"
            .Text2 = "Table"
            .Width = 90
            .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnCycloidalInsertasTable"
            .UniqueName = "btnCycloidalInsertasTable"
            .Left = intLeft
            .Top = columnY
        End With
        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        'INSERT AS TEXT\=================================================
        Dim btnCycloidalInsertasText As New ButtonTxtKC
        colCycloidalExpAnnotate.Add(btnCycloidalInsertasText)
        With btnCycloidalInsertasText
            .Text1 = "Insert as"
            .Text2 = "Text"
            .Width = 90
            .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnCycloidalInsertasText"
            .UniqueName = "btnCycloidalInsertasText"
            .Left = intLeft
            .Top = columnY
        End With
    End Sub

    ''' <summary>
    ''' Builds the CAD expansion: the two-tab strip that is shared with Annotate, a combobox that
    ''' picks what to create, and an image button that triggers creation.
    ''' </summary>
    Sub CreateControlsCycloidalExpCAD()
        colCycloidalExpCAD.Clear()
        colCycloidalExpCAD.Add(myCycloidalTabCAD)

        'Tabs
        '=====================================================================================================
        With myCycloidalTabCAD
            ' Clearing the tabs first keeps repeated calls from stacking extra Create and Annotate
            ' tabs on the persistent strip.
            .colTabs.Clear()
            Dim tabCreate As New TabKC
            ' The tab Name is the translated caption, while its PropertyName stays the fixed
            ' "Create" or "Annotate" whatever the language.
            tabCreate.Name = objOptions.Language.Create
            tabCreate.PropertyName = "Create"
            .colTabs.Add(tabCreate)

            Dim tabAnnotate As New TabKC
            tabAnnotate.Name = objOptions.Language.Annotate
            tabAnnotate.PropertyName = "Annotate"
            .colTabs.Add(tabAnnotate)

            .UniqueName = "CycloidalCAD"
            .Top = 26
            .Height = 20
            .Left = intFormWidthStandard(1)
            ' The strip spans from intFormWidthStandard(1) to 10 pixels short of
            ' intFormWidthStandard(2). For example, 900 - 400 - 10 = 490.
            .Width = CShort(intFormWidthStandard(2) - intFormWidthStandard(1) - 10)
            .TextCentered = True
        End With

        Dim intLeft As Short = intFormWidthStandard(1)
        columnY = 90

        Dim lblCreateInCAD As New LabelKC
        colCycloidalExpCAD.Add(lblCreateInCAD)
        lblCreateInCAD.Text = objOptions.Language.Create_in_CAD.ToString() & ":"
        lblCreateInCAD.PropertyName = "Create_in_CAD"
        lblCreateInCAD.Top = columnY
        lblCreateInCAD.Left = intLeft
        columnY += columnSpacingY

        'CREATE IN CAD\=================================================
        colCycloidalExpCAD.Add(cboCycloidalCreateInCAD)
        With cboCycloidalCreateInCAD
            .Left = intLeft
            .Top = columnY
            ' CShort turns 2.2 default widths into a whole pixel width, so a defaultWidth of 50
            ' gives 110.
            .Width = CShort(defaultWidth * 2.2)
            .Height = defaultHeight

            'Insert items in dropdown menu
            .Items.Clear()
            For Each item In [Enum].GetValues(GetType(CycloidalCreation))
                .Items.Add(item)
            Next

            ' The initial text is the second CycloidalCreation value, so that enum needs at least
            ' two members or this index throws.
            .Text = .Items(1).ToString
            ' This combobox is a persistent module-level object. Clearing Components before adding
            ' objCycloidalSet keeps a rebuild from leaving it paired with the set object twice.
            .Components.Clear()
            .Components.Add(objCycloidalSet)
            .PropertyName = "Create_Lobes_and_or_Pins"
        End With

        columnY += columnSpacingY
        ' The extra 50 pixels leave a clear gap between the combobox and the create button.
        columnY += 50

        'Button create in CAD
        colCycloidalExpCAD.Add(btnCycloidalCreateInCAD)
        With btnCycloidalCreateInCAD
            .UniqueName = "btnCycloidalCreateInCAD"
            .Image = Form1.ImageList1.Images(0)
            ' The enabled and disabled images are taken by index from Form1.ImageList1, which must
            ' hold at least seven images for index 6 to exist.
            .ImageDisabled = Form1.ImageList1.Images(6)
            .Width = 37
            ' The 37-pixel button is set 70 pixels in from the combobox's left edge, under the
            ' wider combobox.
            .Left = intLeft + 70
            .Top = columnY
            .Height = 27
            .UniqueName = "btnCycloidalCreateInCAD"
        End With
    End Sub

End Module
