' Builds two columns of controls for the bevel-gear CAD screen: one for the "Create" settings and
' one for the "Annotate" actions. Each routine creates or configures controls and sets their
' position, size and caption. It binds most of them to data objects through Components and
' PropertyName, then adds every control to its own collection, colBevelExpCAD or
' colBevelExpAnnotate. Layout flows top-down through the shared columnY. Each column resets
' columnY to 90 and advances it by multiples of columnSpacingY. The tab strip myBevelTabCAD goes
' into both collections, but only CreateControlsBevelCAD gives it its tabs and geometry.
Partial Module CreateControls

    Public Sub CreateControlsBevelAnnotate()
        ' The tab strip is added but not configured here, so its tabs, position and UniqueName
        ' come only from CreateControlsBevelCAD.
        colBevelExpAnnotate.Add(myBevelTabCAD)

        'PropertyGrid
        Dim PropertyGrid1 As New PropertyGridKC
        colBevelExpAnnotate.Add(PropertyGrid1)
        With PropertyGrid1
            .Left = intFormWidthStandard(1)
            .Width = 225
            .Top = 50
            ' The grid starts 50 down and ends 10 short of 500, so its height works out to 500 -
            ' 50 - 10 = 440.
            .Height = 500 - .Top - 10
        End With


        Dim intLeft As Short
        intLeft = intFormWidthStandard(1)
        columnY = 90
        ' The buttons start three row spacings below the base of 90, leaving room beside the top
        ' of the property grid.
        columnY += columnSpacingY : columnY += columnSpacingY : columnY += columnSpacingY
        intLeft = intFormWidthStandard(1) + PropertyGrid1.Width
        ' Centres the buttons between the grid's right edge and intFormWidthStandard(2). With 200
        ' and 800 as the two standards, the grid edge is 425, and (425 + 800) / 2 = 612.5. CShort
        ' rounds that half to the even value, 612, and the next line then moves it 65 left to 547.
        intLeft = CShort((intLeft + intFormWidthStandard(2)) / 2)
        intLeft = intLeft - 35 - 30
        Dim btnBevelLoadDefaultAnno As New ButtonTxtKC
        colBevelExpAnnotate.Add(btnBevelLoadDefaultAnno)
        btnBevelLoadDefaultAnno.Text1 = "Load Default"
        btnBevelLoadDefaultAnno.Text2 = "Annotation"
        btnBevelLoadDefaultAnno.Width = 90
        btnBevelLoadDefaultAnno.Height = 36
        With btnBevelLoadDefaultAnno
            .Components.Add(objFormControls)
            .PropertyName = "btnBevelLoadDefaultAnno"
            .UniqueName = "btnBevelLoadDefaultAnno"
            .Left = intLeft
            .Top = columnY
        End With
        ' Each button is 36 high, and the three spacings after it set the vertical pitch between
        ' the four stacked buttons.
        columnY += columnSpacingY : columnY += columnSpacingY : columnY += columnSpacingY

        Dim btnBevelSaveasDefault As New ButtonTxtKC
        colBevelExpAnnotate.Add(btnBevelSaveasDefault)
        btnBevelSaveasDefault.Text1 = "Save as"
        btnBevelSaveasDefault.Text2 = "Default"
        btnBevelSaveasDefault.Width = 90
        btnBevelSaveasDefault.Height = 36
        With btnBevelSaveasDefault
            .Components.Add(objFormControls)
            .PropertyName = "btnBevelSaveasDefault"
            .UniqueName = "btnBevelSaveasDefault"
            .Left = intLeft
            .Top = columnY
        End With
        columnY += columnSpacingY : columnY += columnSpacingY : columnY += columnSpacingY

        Dim btnBevelInsertasTable As New ButtonTxtKC
        colBevelExpAnnotate.Add(btnBevelInsertasTable)
        btnBevelInsertasTable.Text1 = "Insert as"
        btnBevelInsertasTable.Text2 = "Table"
        btnBevelInsertasTable.Width = 90
        btnBevelInsertasTable.Height = 36
        With btnBevelInsertasTable
            .Components.Add(objFormControls)
            .PropertyName = "btnBevelInsertasTable"
            .UniqueName = "btnBevelInsertasTable"
            .Left = intLeft
            .Top = columnY
        End With
        columnY += columnSpacingY : columnY += columnSpacingY : columnY += columnSpacingY

        Dim btnBevelInsertasText As New ButtonTxtKC
        colBevelExpAnnotate.Add(btnBevelInsertasText)
        btnBevelInsertasText.Text1 = "Insert as"
        btnBevelInsertasText.Text2 = "Text"
        btnBevelInsertasText.Width = 90
        btnBevelInsertasText.Height = 36
        With btnBevelInsertasText
            .Components.Add(objFormControls)
            .PropertyName = "btnBevelInsertasText"
            .UniqueName = "btnBevelInsertasText"
            .Left = intLeft
            .Top = columnY
        End With
    End Sub

    Public Sub CreateControlsBevelCAD()
        colBevelExpCAD.Add(myBevelTabCAD)

        Dim intLeft As Short
        With myBevelTabCAD
            Dim tab1 As New TabKC
            tab1.Name = objOptions.Language.Create
            tab1.PropertyName = "Create"
            ' Tabs are shown in the order they are added, so "Create" comes before "Annotate".
            ' Their names come from the current language, while PropertyName keeps a fixed key.
            .colTabs.Add(tab1)

            Dim tab2 As New TabKC
            tab2.Name = objOptions.Language.Annotate
            tab2.PropertyName = "Annotate"
            .colTabs.Add(tab2)
            .UniqueName = "BevelCAD"
            .Top = 26
            .Height = 20

            .Left = intFormWidthStandard(1)
            ' The strip runs from the left standard to 10 short of the right standard, so its
            ' width depends on both intFormWidthStandard entries.
            .Width = intFormWidthStandard(2) - intFormWidthStandard(1) - 10
            .TextCentered = True
            ' Every control in the Create column is placed 20 in from the strip's left edge.
            intLeft = intFormWidthStandard(1) + 20
        End With

        columnY = 90
        Dim lblBevelTeeth_To_Pattern As New LabelKC
        colBevelExpCAD.Add(lblBevelTeeth_To_Pattern)
        lblBevelTeeth_To_Pattern.Text = objOptions.Language.Tooth_Pattern_in_CAD.ToString + ":"
        lblBevelTeeth_To_Pattern.PropertyName = "Tooth_Pattern_in_CAD"
        lblBevelTeeth_To_Pattern.Top = columnY
        lblBevelTeeth_To_Pattern.Left = intLeft
        columnY += columnSpacingY
        Dim cboBevelTeeth_To_Pattern As New ComboBoxKC
        colBevelExpCAD.Add(cboBevelTeeth_To_Pattern)
        With cboBevelTeeth_To_Pattern
            .Left = intLeft
            .Top = columnY
            .Width = CShort(defaultWidth * 2.2)
            .Height = defaultHeight
            .Items.Clear()
            ' The items added are the enum values themselves rather than strings, so a selection
            ' can be mapped back to Bevel.TeethToPattern directly.
            For Each objValue As Object In [Enum].GetValues(GetType(Bevel.TeethToPattern))
                .Items.Add(objValue)
            Next
            .Components.Add(objBevel01)
            .Components.Add(objBevel02)
            ' Bound to both gear objects with Both, so one choice applies to pinion and gear
            ' alike.
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "Teeth_To_Pattern"
            .FontStyle = Drawing.FontStyle.Regular
        End With
        columnY = CShort(columnY + columnSpacingY * 2)

        Dim lblBevelintNumOfSketches As New LabelKC
        colBevelExpCAD.Add(lblBevelintNumOfSketches)
        lblBevelintNumOfSketches.Text = objOptions.Language.Number_of_Tooth_Loft_Sketches.ToString + ":"
        lblBevelintNumOfSketches.PropertyName = "Number_of_Tooth_Loft_Sketches"
        lblBevelintNumOfSketches.Top = columnY
        lblBevelintNumOfSketches.Left = intLeft
        columnY += columnSpacingY
        Dim txtBevelintNumOfSketches As New NumericUpDownBoxKC
        colBevelExpCAD.Add(txtBevelintNumOfSketches)
        With txtBevelintNumOfSketches
            .IsReadOnly = False
            ' Starts at 8 loft sketches until a bound value replaces it. This is the only control
            ' in this column given a TabIndex.
            .intValue = 8
            .Left = intLeft
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objBevel01)
            .Components.Add(objBevel02)
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "intNumOfSketches"
            .TabIndex = 3
        End With
        columnY = CShort(columnY + columnSpacingY * 2)

        Dim lblBevelCreateInCAD As New LabelKC
        colBevelExpCAD.Add(lblBevelCreateInCAD)
        lblBevelCreateInCAD.Text = objOptions.Language.Create_in_CAD.ToString + ":"
        lblBevelCreateInCAD.PropertyName = "Create_in_CAD"
        lblBevelCreateInCAD.Top = columnY
        lblBevelCreateInCAD.Left = intLeft
        columnY += columnSpacingY
        ' cboBevelCreate is an existing shared control that is configured here rather than
        ' created, unlike the combo above.
        colBevelExpCAD.Add(cboBevelCreate)
        With cboBevelCreate
            .Left = intLeft
            .Top = columnY
            .Width = CShort(defaultWidth * 2.2)
            .Height = defaultHeight
            .Items.Clear()
            Dim intCount As Short
            For Each objValue As Object In [Enum].GetValues(GetType(BevelCreateInCAD))
                intCount += 1S
                ' Underscores in the enum names are shown as spaces, so the item text differs from
                ' the enum member names.
                .Items.Add(Replace(objValue.ToString, "_", " "))
            Next

            ' The default selection is the second enum entry, index 1, which requires
            ' BevelCreateInCAD to have at least two members.
            .Text = .Items(1).ToString
            ' This combo is bound to objFormControls, not to the gear objects, so its choice is
            ' form state rather than per-gear data.
            .Components.Add(objFormControls)
            .PropertyName = "BevelCreateInCAD"
            .FontStyle = Drawing.FontStyle.Regular
        End With
        columnY += columnSpacingY : columnY += columnSpacingY

        Dim lblBevelTooth_Cut_Loft_Factor_Inside As New LabelKC
        colBevelExpCAD.Add(lblBevelTooth_Cut_Loft_Factor_Inside)
        lblBevelTooth_Cut_Loft_Factor_Inside.Text = objOptions.Language.Tooth_Cut_Loft_Factor_Inside.ToString + ":"
        lblBevelTooth_Cut_Loft_Factor_Inside.PropertyName = "Tooth_Cut_Loft_Factor_Inside"
        ' Each label is nudged 3 below its row, while its text box sits one full spacing lower.
        lblBevelTooth_Cut_Loft_Factor_Inside.Top = columnY + 3S
        lblBevelTooth_Cut_Loft_Factor_Inside.Left = intLeft
        columnY += columnSpacingY
        Dim txtBevelTooth_Cut_Loft_Factor_Inside As New TextBoxKC
        colBevelExpCAD.Add(txtBevelTooth_Cut_Loft_Factor_Inside)
        With txtBevelTooth_Cut_Loft_Factor_Inside
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft
            .Width = defaultWidth
            .Height = defaultHeight
            ' Both loft-factor boxes bind to objOptions, so they store option-level values shared
            ' by pinion and gear.
            .Components.Add(objOptions)
            .PropertyName = "Tooth_Cut_Loft_Factor_Inside"
        End With
        columnY += columnSpacingY : columnY += columnSpacingY

        Dim lblBevelTooth_Cut_Loft_Factor_Outside As New LabelKC
        colBevelExpCAD.Add(lblBevelTooth_Cut_Loft_Factor_Outside)
        lblBevelTooth_Cut_Loft_Factor_Outside.Text = objOptions.Language.Tooth_Cut_Loft_Factor_Outside.ToString + ":"
        lblBevelTooth_Cut_Loft_Factor_Outside.PropertyName = "Tooth_Cut_Loft_Factor_Outside"
        lblBevelTooth_Cut_Loft_Factor_Outside.Top = columnY + 3S
        lblBevelTooth_Cut_Loft_Factor_Outside.Left = intLeft
        columnY += columnSpacingY
        Dim txtBevelTooth_Cut_Loft_Factor_Outside As New TextBoxKC
        colBevelExpCAD.Add(txtBevelTooth_Cut_Loft_Factor_Outside)
        With txtBevelTooth_Cut_Loft_Factor_Outside
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = intLeft
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objOptions)
            .PropertyName = "Tooth_Cut_Loft_Factor_Outside"
        End With
        columnY += columnSpacingY
        ' The extra 50 separates the create button from the input fields above it.
        columnY += 50
        colBevelExpCAD.Add(btnBevelCreateInCAD)
        With btnBevelCreateInCAD
            ' The enabled and disabled icons are taken from Form1's image list, so the list must
            ' contain at least seven images for index 6.
            .Image = Form1.ImageList1.Images(0)
            .ImageDisabled = Form1.ImageList1.Images(6)
            ' The button sits 100 to the right of the column's left edge and, like cboBevelCreate,
            ' is a shared control configured here.
            .Left = intLeft + 100
            .Top = columnY
            .Width = 37
            .Height = 27
            .FontStyle = Drawing.FontStyle.Regular
            .UniqueName = "btnBevelCreateInCAD"
        End With
    End Sub

End Module
