' Builds the control layouts for the worm gear set CAD screens. CreateControlsWormGearSetCAD lays
' out the Create page, with inputs for tooth pattern, cut method, cut adjustment, loft sketch
' count and what to create, plus a create button. CreateControlsWormGearSetAnnotate lays out the
' Annotate page, with a property grid and four stacked text buttons, and the crowning sub is
' empty. Each sub only constructs and positions controls and appends them to its page collection,
' colWormGearsExpCAD or colWormGearsExpAnnotate. Both pages share the module-level tab control
' myWGSTabCAD, whose tabs are added only by CreateControlsWormGearSetCAD, and both move down the
' page with the shared columnY cursor, which each resets to 90.
Imports System.Math
Imports System.IO
Imports System.Runtime.InteropServices

Partial Module CreateControls
#Region "Declare Variables"
#End Region

    ''' <summary>
    ''' Has no body, so calling it creates no crowning controls.
    ''' </summary>
    Public Sub CreateControlsWormGearSetCrowning()

    End Sub

    Public Sub CreateControlsWormGearSetAnnotate()
        ' The same tab strip instance goes into both collections, so the Create/Annotate tabs show
        ' on either page, but its tabs are only filled by CreateControlsWormGearSetCAD.
        colWormGearsExpAnnotate.Add(myWGSTabCAD)

        Dim myPropertyGrid As New PropertyGridKC
        colWormGearsExpAnnotate.Add(myPropertyGrid)
        With myPropertyGrid
            .Left = intFormWidthWGSCAD(1)
            .Width = 225
            .Top = 50
            ' Keeps the bottom edge at 490: with Top 50 the height is 500 - 50 - 10 = 440.
            .Height = 500 - .Top - 10

        End With

        Dim intLeft As Int16
        intLeft = intFormWidthWGSCAD(1)
        ' columnY is shared module state, so it is reset here rather than continuing from wherever
        ' the previous layout stopped; three spacings then put the first button at 90 + 3 ×
        ' columnSpacingY.
        columnY = 90

        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        ' The buttons are centred roughly in the gap between the property grid's right edge and
        ' the second column boundary. With boundaries 10 and 600, (235 + 600) / 2 = 417.5 is
        ' rounded to 418 when it is stored in Int16, then 418 - 65 = 353, so the 90-wide button
        ' spans 353 to 443.
        intLeft = intFormWidthWGSCAD(1) + myPropertyGrid.Width
        intLeft = (intLeft + intFormWidthWGSCAD(2)) / 2
        intLeft = intLeft - 35 - 30

        Dim myBtnTxt = New ButtonTxtKC
        colWormGearsExpAnnotate.Add(myBtnTxt)
        With myBtnTxt
            .Text1 = "Load Default"
            .Text2 = "Annotation"
            .Width = 90
            .Height = 36
            ' Unlike the Create page inputs, these buttons are tied to objFormControls rather than
            ' objWorm01, under the names set in PropertyName and UniqueName.
            .Components.Add(objFormControls)
            .PropertyName = "btnWGSLoadDefaultAnno"
            .UniqueName = "btnWGSLoadDefaultAnno"
            .Left = intLeft
            .Top = columnY
        End With

        ' Each button sits three spacings below the previous one, so the four tops fall at 90 plus
        ' 3, 6, 9 and 12 spacings.
        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        Dim myBtnTxt2 = New ButtonTxtKC
        colWormGearsExpAnnotate.Add(myBtnTxt2)
        With myBtnTxt2
            .Text1 = "Save as"
            .Text2 = "Default"
            .Width = 90
            .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnWGSSaveasDefault"
            .UniqueName = "btnWGSSaveasDefault"

            .Left = intLeft
            .Top = columnY
        End With

        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        Dim myBtnTxt3 = New ButtonTxtKC
        colWormGearsExpAnnotate.Add(myBtnTxt3)
        With myBtnTxt3
            .Text1 = "Insert as"
            .Text2 = "Table"
            .Width = 90
            .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnWGSInsertasTable"
            .UniqueName = "btnWGSInsertasTable"
            .Left = intLeft
            .Top = columnY
        End With

        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        Dim myBtnTxt4 = New ButtonTxtKC
        colWormGearsExpAnnotate.Add(myBtnTxt4)
        With myBtnTxt4
            .Text1 = "Insert as"
            .Text2 = "Text"
            .Width = 90
            .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnWGSInsertasText"
            .UniqueName = "btnWGSInsertasText"
            .Left = intLeft
            .Top = columnY
        End With
    End Sub

    Public Sub CreateControlsWormGearSetCAD()
        colWormGearsExpCAD.Add(myWGSTabCAD)

        With myWGSTabCAD
            ' The tab's display text comes from the current language, while PropertyName keeps a
            ' fixed key, "Create" or "Annotate".
            Dim myTab1 = New TabKC
            With myTab1
                .Name = objOptions.Language.Create
                .PropertyName = "Create"
            End With
            .colTabs.Add(myTab1)

            Dim myTab2 = New TabKC
            With myTab2
                .Name = objOptions.Language.Annotate
                .PropertyName = "Annotate"
            End With
            .colTabs.Add(myTab2)


            .UniqueName = "WormGearSetCAD"
            .Top = 26
            .Height = 20
            .Left = intFormWidthWGSCAD(1)
            ' Spans the two column boundaries less a 10 margin on the right.
            .Width = intFormWidthWGSCAD(2) - intFormWidthWGSCAD(1) - 10
            .TextCentered = True
        End With


        Dim intLeft As Int16
        intLeft = intFormWidthWGSCAD(1)
        ' Resets the shared cursor so the Create page always starts at the same height regardless
        ' of earlier layouts.
        columnY = 90

        Dim myLabel4 = New LabelKC()
        colWormGearsExpCAD.Add(myLabel4)
        With myLabel4
            .Text = objOptions.Language.Tooth_Pattern_in_CAD.ToString + ":"
            .PropertyName = "Tooth_Pattern_in_CAD"
            .Top = columnY
            .Left = intLeft
        End With

        columnY += columnSpacingY

        Dim cboToothPatCAD = New ComboBoxKC
        colWormGearsExpCAD.Add(cboToothPatCAD)

        With cboToothPatCAD
            .Left = intLeft
            .Top = columnY
            .Width = (defaultWidth * 2.2)
            .Height = defaultHeight
            ' The list is cleared before filling so a repeated call does not duplicate entries,
            ' and the enum values themselves are added rather than localized strings.
            .Items.Clear()

            For Each myValue In [Enum].GetValues(GetType(WormGearSet.TeethToPattern))
                .Items.Add(myValue)
            Next

            .Components.Add(objWorm01)
            .PropertyName = "Teeth_To_Pattern"
            .FontStyle = FontStyle.Regular
        End With

        columnY += columnSpacingY
        columnY += columnSpacingY

        Dim myLabel4b = New LabelKC()
        colWormGearsExpCAD.Add(myLabel4b)
        With myLabel4b
            .Text = objOptions.Language.Cut_Method.ToString + ":"
            .PropertyName = "Cut_Method"
            .Top = columnY
            .Left = intLeft
        End With

        columnY += columnSpacingY

        Dim cboWheelCutMeth = New ComboBoxKC
        colWormGearsExpCAD.Add(cboWheelCutMeth)

        With cboWheelCutMeth
            ' The only input on this page flagged with IsPROFeature.
            .IsPROFeature = True
            .Left = intLeft
            .Top = columnY
            .Width = defaultWidth * 2.2
            .Height = defaultHeight
            .Items.Clear()

            For Each myValue In [Enum].GetValues(GetType(WormGearSet.CutMethod))
                .Items.Add(myValue)
            Next


            .Components.Add(objWorm01)
            .PropertyName = "Wheel_Cut_Method"
            .FontStyle = FontStyle.Regular
        End With

        columnY += columnSpacingY
        columnY += columnSpacingY

        Dim myLabel5 = New LabelKC()
        colWormGearsExpCAD.Add(myLabel5)
        With myLabel5
            .Text = objOptions.Language.Cut_Adjustment.ToString + ":"
            .PropertyName = "Cut_Adjustment"

            ' Sits 3 lower than the other labels, which start exactly at columnY.
            .Top = columnY + 3
            .Left = intLeft
        End With

        columnY += columnSpacingY

        Dim txtCavityCutAdjust = New TextBoxKC
        colWormGearsExpCAD.Add(txtCavityCutAdjust)

        With txtCavityCutAdjust
            .IsReadOnly = False
            .Text = ""
            .Left = intLeft
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "Cavity_cut_tooth_adjustment"
            .TabIndex = 3
        End With
        columnY += columnSpacingY
        columnY += columnSpacingY


        Dim myLabel6 = New LabelKC()
        colWormGearsExpCAD.Add(myLabel6)
        With myLabel6 'number of sketches
            .Text = objOptions.Language.Number_of_Tooth_Loft_Sketches.ToString + ":"
            .PropertyName = "Number_of_Tooth_Loft_Sketches"
            .Top = columnY
            .Left = intLeft
        End With

        columnY += columnSpacingY

        Dim myNum4 = New NumericUpDownBoxKC
        colWormGearsExpCAD.Add(myNum4)
        With myNum4
            .IsReadOnly = False

            ' The sketch count starts at 8.
            .intValue = 8
            .Left = intLeft
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objWorm01)
            .PropertyName = "intNumOfSketches"
            .TabIndex = 3
        End With

        columnY += columnSpacingY
        columnY += columnSpacingY


        Dim myLabel6a = New LabelKC()
        colWormGearsExpCAD.Add(myLabel6a)
        With myLabel6a
            .Text = objOptions.Language.Create_in_CAD.ToString + ":"
            .PropertyName = "Create_in_CAD"
            .Top = columnY
            .Left = intLeft
        End With

        columnY += columnSpacingY

        ' This combo is module-level, not created here, so every call re-adds and reconfigures the
        ' same instance.
        colWormGearsExpCAD.Add(cboWormGearSetCreateInCAD)

        With cboWormGearSetCreateInCAD
            .Left = intLeft
            .Top = columnY
            .Width = defaultWidth * 2.2
            .Height = defaultHeight
            .Items.Clear()

            For Each myValue In [Enum].GetValues(GetType(WormGearSet.CreateWormWheel))
                .Items.Add(myValue)
            Next
            ' Preselects the second enum member (index 1), so CreateWormWheel must have at least
            ' two members or this indexing throws.
            .Text = .Items(1).ToString

            .Components.Add(objWorm01)
            .PropertyName = "Create_Worm_and_or_Wheel"

        End With

        columnY += columnSpacingY
        ' Adds an extra 50 of space above the create button on top of the normal spacing.
        columnY += 50


        colWormGearsExpCAD.Add(btnWormGearSetCreateInCAD)

        With btnWormGearSetCreateInCAD 'CREATE WORM GEAR SET
            ' Enabled and disabled images are taken from Form1's ImageList at indices 0 and 6, so
            ' that list must hold at least seven images.
            .Image = My.Forms.Form1.ImageList1.Images(0)
            .ImageDisabled = My.Forms.Form1.ImageList1.Images(6)
            .Left = intLeft + 100
            .Top = columnY
            .Width = 37
            .Height = 27
            .UniqueName = "btnWormGearSetCreateInCAD"
        End With

    End Sub

End Module
