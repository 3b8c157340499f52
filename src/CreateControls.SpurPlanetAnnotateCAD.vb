' Builds three panels of custom controls for spur and planetary gear work: a planetary setup
' panel, an annotation panel and a CAD panel. Each method creates its controls, places them and
' adds them to its own collection: colSpurExpPlanet, colSpurExpAnnotate or colSpurExpCAD. Layout
' moves a vertical cursor, columnY, down by columnSpacingY after each row, and takes its x
' positions from the form width table intFormWidthStandard. Data controls are tied to a backing
' object through Components.Add plus a PropertyName naming the member they show or edit. The
' Annotate and CAD builders share the outer columnY and both add the same mySpurTabCAD tab strip,
' whose tabs are filled only by CreateControlsSpurCAD.
Partial Module CreateControls

    ''' <summary>
    ''' Lays out the planetary panel in two columns, with every bound control tied to
    ''' objPlanetarySetup. The first column holds a figure picker, then labelled rows for sun,
    ''' planet 1, planet 2, ring, ring addition, ratio and planet count. The second column holds the
    ''' planet positions list and the Cancel and OK buttons.
    ''' </summary>
    Public Sub CreateControlsSpurPlanet()

        ' A local columnY, so this panel's layout shadows and never moves the columnY that the
        ' Annotate and CAD builders share.
        Dim columnY As Short = 45
        Dim columnX As Short = intFormWidthStandard(1) - 10
        ' Horizontal offset from a row's label to its input field, which is 65 px for most rows
        ' and doubled to 130 px for the planet count.
        Dim controlSpacing2 As Short = 65
        Dim controlWidth As Short = defaultWidth

        'Column 1
        '--------

        Dim mySPL As New PictureIndexerKC
        ' Figure picker 240 by 200 px, with an upper index limit of 30, starting on the figure
        ' stored in objPlanetarySetup.intFigure.
        colSpurExpPlanet.Add(mySPL)
        mySPL.Top = columnY
        mySPL.Left = columnX
        mySPL.Width = 240
        mySPL.Height = 200
        mySPL.intHighLimit = 30
        mySPL.ImageIndex = objPlanetarySetup.intFigure

        ' The first text row starts below the picture plus one spacing and 10 px, so with a 45 px
        ' start it sits at 45 + 200 + columnSpacingY + 10.
        columnY += mySPL.Height

        columnY += columnSpacingY

        columnY += 10

        Dim myLabelKC As New LabelKC
        colSpurExpPlanet.Add(myLabelKC)
        myLabelKC.Text = Default1.objOptions.Language.Sun.ToString & ":"
        myLabelKC.PropertyName = "Sun"
        myLabelKC.Left = columnX
        myLabelKC.Top = columnY + 3

        ' nudSun and the other numeric fields and radio buttons are existing shared controls, not
        ' created here, so each call re-adds and reconfigures the same instances. The sun value
        ' starts at 37 as a single-precision value.
        colSpurExpPlanet.Add(nudSun)
        With nudSun
            .IsReadOnly = False
            .blnUseSingleValue = True
            .sngValue = 37
            .Left = columnX + controlSpacing2
            .Top = columnY
            .Width = controlWidth
            .Height = defaultHeight
            .ForPinionGearBoth = PinionGearBoth.Neither
            .Components.Add(objPlanetarySetup)
            .PropertyName = "sngSun"

        End With

        ' Each of the four Auto Adjust radio buttons lists the other three in colOtherButtons, so
        ' the sun, planet 1, planet 2 and ring buttons form one group. This one is bound to
        ' blnSun.
        colSpurExpPlanet.Add(radSun)
        With radSun
            ' The button sits right of the input field: columnX + 65 + controlWidth + 10.
            .Left = columnX + controlSpacing2 + controlWidth + 10
            .Top = columnY + 3
            .Height = 16
            .Width = controlWidth
            .Visible = True
            .MouseOverText = "Auto Adjust"
            .Text = "Auto Adjust"

            .colOtherButtons.Add(radPlanet1)
            .colOtherButtons.Add(radPlanet2)
            .colOtherButtons.Add(radRing)

            .Components.Add(objPlanetarySetup)
            .PropertyName = "blnSun"
        End With

        ' Rows in this column step by columnSpacingY + 5, which is 5 px more than the bare spacing
        ' used for the picture gap.
        columnY += columnSpacingY + 5

        myLabelKC = New LabelKC
        colSpurExpPlanet.Add(myLabelKC)
        myLabelKC.Text = Default1.objOptions.Language.Planet_1.ToString & ":"
        myLabelKC.PropertyName = "Planet_1"
        myLabelKC.Left = columnX
        myLabelKC.Top = columnY + 3

        colSpurExpPlanet.Add(nudPlanet1)
        With nudPlanet1
            .IsReadOnly = False
            .blnUseSingleValue = True
            .sngValue = 37
            .Left = columnX + controlSpacing2
            .Top = columnY
            .Width = controlWidth
            .Height = defaultHeight
            .ForPinionGearBoth = PinionGearBoth.Neither
            ' PropertyName is assigned twice in this block, and the later value, sngPlanet1, is
            ' the one left in place.
            .PropertyName = "nudPlanet1"

            .Components.Add(objPlanetarySetup)
            .PropertyName = "sngPlanet1"

        End With

        colSpurExpPlanet.Add(radPlanet1)
        With radPlanet1
            .Left = columnX + controlSpacing2 + controlWidth + 10
            .Top = columnY + 3
            .Height = 16
            .Width = controlWidth
            .Visible = True
            .MouseOverText = "Auto Adjust"
            .Text = "Auto Adjust"

            .colOtherButtons.Add(radSun)
            .colOtherButtons.Add(radPlanet2)
            .colOtherButtons.Add(radRing)

            .Components.Add(objPlanetarySetup)
            .PropertyName = "blnPlanet1"

        End With

        columnY += columnSpacingY + 5

        myLabelKC = New LabelKC
        colSpurExpPlanet.Add(myLabelKC)
        myLabelKC.Text = Default1.objOptions.Language.Planet_2.ToString & ":"
        myLabelKC.PropertyName = "Planet_2"
        myLabelKC.Left = columnX
        myLabelKC.Top = columnY + 3

        colSpurExpPlanet.Add(nudPlanet2)
        With nudPlanet2
            .IsReadOnly = False
            .blnUseSingleValue = True
            .sngValue = 37
            .Left = columnX + controlSpacing2
            .Top = columnY
            .Width = controlWidth
            .Height = defaultHeight
            .ForPinionGearBoth = PinionGearBoth.Neither
            .PropertyName = "sngPlanet2"

            .Components.Add(objPlanetarySetup)

        End With

        colSpurExpPlanet.Add(radPlanet2)
        With radPlanet2
            .Left = columnX + controlSpacing2 + controlWidth + 10
            .Top = columnY + 3
            .Height = 16
            .Width = controlWidth
            .Visible = True
            .MouseOverText = "Auto Adjust"
            .Text = "Auto Adjust"

            .colOtherButtons.Add(radSun)
            .colOtherButtons.Add(radPlanet1)
            .colOtherButtons.Add(radRing)

            .Components.Add(objPlanetarySetup)
            .PropertyName = "blnPlanet2"

        End With

        columnY += columnSpacingY + 5

        myLabelKC = New LabelKC
        colSpurExpPlanet.Add(myLabelKC)
        myLabelKC.Text = Default1.objOptions.Language.Ring.ToString & ":"
        myLabelKC.PropertyName = "Ring"
        myLabelKC.Left = columnX
        myLabelKC.Top = columnY + 3


        ' The ring field is read-only and radRing is the only button that starts Checked, so the
        ' ring starts as the selected Auto Adjust member.
        colSpurExpPlanet.Add(nudRing)
        With nudRing
            .IsReadOnly = True
            .blnUseSingleValue = True
            .sngValue = 37
            .Left = columnX + controlSpacing2
            .Top = columnY
            .Width = controlWidth
            .Height = defaultHeight
            .ForPinionGearBoth = PinionGearBoth.Neither
            .PropertyName = "nudRing"

            .Components.Add(objPlanetarySetup)
            .PropertyName = "sngRing"
        End With

        colSpurExpPlanet.Add(radRing)
        With radRing
            .Checked = True
            .Left = columnX + controlSpacing2 + controlWidth + 10
            .Top = columnY + 3
            .Height = 16
            .Width = controlWidth
            .Visible = True
            .MouseOverText = "Auto Adjust"
            .Text = "Auto Adjust"

            .colOtherButtons.Add(radSun)
            .colOtherButtons.Add(radPlanet1)
            .colOtherButtons.Add(radPlanet2)

            .Components.Add(objPlanetarySetup)
            .PropertyName = "blnRing"

        End With

        columnY += columnSpacingY + 5

        myLabelKC = New LabelKC
        colSpurExpPlanet.Add(myLabelKC)
        myLabelKC.Text = Default1.objOptions.Language.Ring_Plus.ToString & ":"
        myLabelKC.PropertyName = "Ring_Plus"
        myLabelKC.Left = columnX
        myLabelKC.Top = columnY + 3

        colSpurExpPlanet.Add(nudRingPlus)
        ' The ring addition uses the integer value path (blnUseSingleValue is False) and starts at
        ' 0, unlike the single-precision tooth fields above.
        With nudRingPlus
            .IsReadOnly = False
            .blnUseSingleValue = False
            .intValue = 0
            .Left = columnX + controlSpacing2
            .Top = columnY
            .Width = controlWidth
            .Height = defaultHeight
            .ForPinionGearBoth = PinionGearBoth.Neither
            .PropertyName = "nudRingPlus"

            .Components.Add(objPlanetarySetup)
            .PropertyName = "sngRingPlus"
        End With

        columnY += columnSpacingY + 5

        myLabelKC = New LabelKC
        colSpurExpPlanet.Add(myLabelKC)
        myLabelKC.Text = Default1.objOptions.Language.Ratio.ToString & ":"
        myLabelKC.PropertyName = "Ratio"
        myLabelKC.Left = columnX
        myLabelKC.Top = columnY + 3

        ' A read-only text box that starts empty and is bound to Ratio on objPlanetarySetup.
        Dim myTextBoxKC As New TextBoxKC
        colSpurExpPlanet.Add(myTextBoxKC)
        With myTextBoxKC
            .IsReadOnly = True
            .Text = ""
            .Left = columnX + controlSpacing2
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .ForPinionGearBoth = PinionGearBoth.Neither
        End With

        With myTextBoxKC
            .Components.Add(objPlanetarySetup)
            .PropertyName = "Ratio"
        End With

        columnY += columnSpacingY + 5

        myLabelKC = New LabelKC
        colSpurExpPlanet.Add(myLabelKC)
        myLabelKC.Text = Default1.objOptions.Language.Number_of_Planets.ToString & ":"
        myLabelKC.PropertyName = "Number_of_Planets"
        myLabelKC.Left = columnX
        myLabelKC.Top = columnY + 3

        colSpurExpPlanet.Add(nudNumberofPlanets)
        ' The planet count is limited to the range 1 to 16 and starts at 3. Its field sits at 2 ×
        ' controlSpacing2 = 130 px from columnX, further right than the other fields.
        With nudNumberofPlanets
            .IsReadOnly = False
            .intValue = 3
            .intHighLimit = 16
            .intLowLimit = 1
            .Left = columnX + controlSpacing2 * 2
            .Top = columnY
            .Width = controlWidth
            .Height = defaultHeight
            .ForPinionGearBoth = PinionGearBoth.Neither
            .Components.Add(objPlanetarySetup)
            .PropertyName = "intNumberPlanets"
        End With

        'Column 2
        '--------

        columnY = 45

        ' The second column restarts at a top of 45 and is placed 15 px right of the 240 px figure
        ' picker. This heading has no bound property.
        myLabelKC = New LabelKC
        colSpurExpPlanet.Add(myLabelKC)
        myLabelKC.Text = "Positions (deg)"
        myLabelKC.PropertyName = Nothing
        myLabelKC.Left = columnX + mySPL.Width + 15
        myLabelKC.Top = columnY

        columnY += columnSpacingY

        colSpurExpPlanet.Add(txtPlanetPositions)
        ' A multi-line, read-only list 100 px high, bound to RepeatAngles, that sits under the
        ' "Positions (deg)" heading.
        With txtPlanetPositions
            .IsReadOnly = True
            .blnMultiLine = True
            .Top = columnY
            .Left = columnX + mySPL.Width + 15
            .Height = 100
            .Width = controlWidth

            .Components.Add(objPlanetarySetup)
            .PropertyName = "RepeatAngles"

        End With

        ' The buttons are pinned at y = 360, whatever the height of the content above them in this
        ' column.
        columnY = 360

        Dim myButtonTextKC1 As New ButtonTxtKC
        colSpurExpPlanet.Add(myButtonTextKC1)
        With myButtonTextKC1
            .Top = columnY
            .Left = columnX + mySPL.Width + 15
            .Height = 40
            .Width = 80
            .Text1 = "Cancel"

            .Components.Add(objPlanetarySetup)
            .PropertyName = "btnCancel"
            ' Cancel and OK get distinct UniqueName values, prefixed for this panel, alongside
            ' their PropertyName keys btnCancel and btnOK.
            .UniqueName = "btnSpurPlanetCancel"

        End With

        ' OK goes below Cancel by Cancel's height plus one spacing, that is 360 + 40 +
        ' columnSpacingY.
        columnY += CShort(myButtonTextKC1.Height + columnSpacingY)

        Dim myButtonTextKC2 As New ButtonTxtKC
        colSpurExpPlanet.Add(myButtonTextKC2)
        With myButtonTextKC2
            .Top = columnY
            .Left = columnX + mySPL.Width + 15
            .Height = 40
            .Width = 80
            .Text1 = "OK"
            .Components.Add(objPlanetarySetup)
            .PropertyName = "btnOK"
            .UniqueName = "btnSpurPlanetOK"

        End With

    End Sub

    ''' <summary>
    ''' Builds the annotation panel: the shared tab strip, a property grid, two option check boxes
    ''' and four two-line action buttons stacked in one column. The check boxes and buttons are
    ''' bound to objFormControls.
    ''' </summary>
    Public Sub CreateControlsSpurAnnotate()

        Dim columnX As Short
        Dim myBTN As ButtonTxtKC
        Dim myBTN2 As ButtonTxtKC
        Dim myBTN3 As ButtonTxtKC
        Dim myBTN4 As ButtonTxtKC
        Dim PropertyGrid As PropertyGridKC

        ' The same mySpurTabCAD instance is also added to colSpurExpCAD. Its Create and Annotate
        ' tabs are added in CreateControlsSpurCAD.
        colSpurExpAnnotate.Add(mySpurTabCAD)

        PropertyGrid = New PropertyGridKC
        colSpurExpAnnotate.Add(PropertyGrid)
        ' The grid is 225 px wide, starts at a top of 50 and is 500 − 50 − 10 = 440 px tall, so
        ' its bottom edge is at 490.
        With PropertyGrid
            .Left = intFormWidthStandard(1)
            .Width = 225
            .Top = 50
            .Height = 500 - .Top - 10
        End With

        columnX = intFormWidthStandard(1)
        columnY = 90

        colSpurExpAnnotate.Add(chkForHelicalGear)
        ' The check boxes sit just right of the grid at columnX + 225.
        ' VisibleEnabledOnExpandedOnly is set on both.
        With chkForHelicalGear
            .Left = CShort(columnX + PropertyGrid.Width)
            .Top = columnY

            .Text = Default1.objOptions.Language.For_Helical_Gear
            .PropertyName = "For_Helical_Gear"
            .Width = defaultWidth * 2
            .Height = 12

            .Components.Add(objFormControls)
            ' This second PropertyName assignment replaces the language key set a few lines
            ' earlier; the same happens for chkLegacyGearTrax.
            .PropertyName = "chkForHelicalGear"

            .VisibleEnabledOnExpandedOnly = True
        End With

        columnY += columnSpacingY

        colSpurExpAnnotate.Add(chkLegacyGearTrax)
        With chkLegacyGearTrax
            .Left = CShort(columnX + PropertyGrid.Width)
            .Top = columnY

            .Text = Default1.objOptions.Language.Legacy_GearTrax
            .PropertyName = "Legacy_GearTrax"
            .Width = defaultWidth * 2
            .Height = 12

            .Components.Add(objFormControls)
            .PropertyName = "chkLegacyGearTrax"

            .VisibleEnabledOnExpandedOnly = True
        End With
        ' Three spacings of gap separate the check boxes from the first button.
        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        ' The button column is centred between the grid's right edge and intFormWidthStandard(2),
        ' then shifted left by 65. For example, with widths 300 and 800: 300 + 225 = 525, and (525
        ' + 800) / 2 = 662.5, which CShort rounds half-to-even to 662, giving 662 − 65 = 597.
        columnX = CShort(intFormWidthStandard(1) + PropertyGrid.Width)
        columnX = CShort((columnX + intFormWidthStandard(2)) / 2)
        columnX = columnX - 35 - 30

        myBTN = New ButtonTxtKC
        ' Every button is 90 by 36 with a two-line caption, uses the same string for PropertyName
        ' and UniqueName, and is placed three columnSpacingY below the previous one.
        colSpurExpAnnotate.Add(myBTN)
        With myBTN
            .Text1 = "Load Default"
            .Text2 = "Annotation"
            .Width = 90
            .Height = 36

            .Components.Add(objFormControls)
            .PropertyName = "btnSpurLoadDefaultAnno"

            .UniqueName = "btnSpurLoadDefaultAnno"

            .Left = columnX
            .Top = columnY

        End With

        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        myBTN2 = New ButtonTxtKC
        colSpurExpAnnotate.Add(myBTN2)
        With myBTN2
            .Text1 = "Save as"
            .Text2 = "Default"
            .Width = 90
            .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnSpurSaveasDefault"

            .UniqueName = "btnSpurSaveasDefault"
            .Left = columnX
            .Top = columnY
        End With

        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        myBTN3 = New ButtonTxtKC
        colSpurExpAnnotate.Add(myBTN3)

        With myBTN3
            .Text1 = "Insert as"
            .Text2 = "Table"
            .Width = 90
            .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnSpurInsertasTable"

            .UniqueName = "btnSpurInsertasTable"
            .Left = columnX
            .Top = columnY
        End With

        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        myBTN4 = New ButtonTxtKC
        colSpurExpAnnotate.Add(myBTN4)

        With myBTN4
            .Text1 = "Insert as"
            .Text2 = "Text"
            .Width = 90
            .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnSpurInsertasText"

            .UniqueName = "btnSpurInsertasText"
            .Left = columnX
            .Top = columnY
        End With

    End Sub

    ''' <summary>
    ''' Builds the CAD panel. It fills the shared tab strip with Create and Annotate tabs, adds a
    ''' tooth-pattern combo bound to both spur gears, then a create-in-CAD combo with an image
    ''' button. Below these come per-gear shrinkage rate boxes with hint text.
    ''' </summary>
    Public Sub CreateControlsSpurCAD()

        colSpurExpCAD.Add(mySpurTabCAD)

        With mySpurTabCAD

            ' Tab captions come from the current language object, while PropertyName keeps a fixed
            ' English key for each tab.
            .colTabs.Add(New TabKC With {.Name = Default1.objOptions.Language.Create, .PropertyName = "Create"})
            .colTabs.Add(New TabKC With {.Name = Default1.objOptions.Language.Annotate, .PropertyName = "Annotate"})

            .UniqueName = "SpurCAD"

            .Top = 26
            .Height = 20

            .Left = intFormWidthStandard(1)
            ' The strip spans from intFormWidthStandard(1) to 10 px short of
            ' intFormWidthStandard(2). At a top of 26 and a height of 20, it ends above the rows
            ' that start at 90.
            .Width = CShort(intFormWidthStandard(2) - intFormWidthStandard(1) - 10)

            .TextCentered = True

        End With

        'Pinion-Gear column
        Dim columnX As Short

        columnX = CShort(intFormWidthStandard(1) + 50)
        columnY = 90

        Dim myLabelKC As New LabelKC
        colSpurExpCAD.Add(myLabelKC)
        With myLabelKC
            .Text = Default1.objOptions.Language.Tooth_Pattern_in_CAD
            .PropertyName = "Tooth_Pattern_in_CAD"
            .Top = columnY
            .Left = columnX
        End With

        columnY += columnSpacingY

        Dim cboTeeth As New ComboBoxKC
        colSpurExpCAD.Add(cboTeeth)
        With cboTeeth
            .Left = columnX
            .Top = columnY
            .Width = defaultWidth * 2.5
            .Height = defaultHeight

            .Items.Clear()
            ' The items are the enum values themselves, not strings, so a selection stays a
            ' Spur.TeethToPattern value.
            For Each Item In [Enum].GetValues(GetType(Spur.TeethToPattern))
                .Items.Add(Item)
            Next

            .Components.Add(DefaultGTX.objSpurGear1)
            .Components.Add(DefaultGTX.objSpurGear2)
            ' Both gear objects are added with PinionGearBoth.Both, so one combo edits
            ' Teeth_To_Pattern on the pinion and the gear together.
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "Teeth_To_Pattern"
            .FontStyle = FontStyle.Regular

        End With

        columnY += CShort(columnSpacingY * 2)

        myLabelKC = New LabelKC
        colSpurExpCAD.Add(myLabelKC)
        myLabelKC.Text = Default1.objOptions.Language.Create_in_CAD
        myLabelKC.PropertyName = "Create_in_CAD"
        myLabelKC.Top = columnY
        myLabelKC.Left = columnX

        columnY += columnSpacingY

        colSpurExpCAD.Add(cboSpurCreate)

        With cboSpurCreate
            .Left = columnX
            .Top = columnY
            .Width = defaultWidth * 2.5
            .Height = defaultHeight
            .Items.Clear()
            For Each Item In [Enum].GetValues(GetType(SpurCreateInCAD))
                .Items.Add(Item)
            Next

            ' The starting selection is the second SpurCreateInCAD value (index 1), so that enum
            ' needs at least two members or this index is out of range.
            .Text = .Items(1).ToString
            .Components.Add(objFormControls)
            .PropertyName = "SpurCreateInCAD"

            .FontStyle = FontStyle.Regular

        End With

        columnY += columnSpacingY
        columnY += 50

        colSpurExpCAD.Add(btnSpurCreateInCAD)
        With btnSpurCreateInCAD
            ' The button shows image 0 when enabled and image 6 when disabled from
            ' Form1.ImageList1. It has no Components or PropertyName; only its UniqueName is set.
            .Image = Form1.ImageList1.Images(0)
            .ImageDisabled = Form1.ImageList1.Images(6)
            .Left = columnX + 85
            .Top = columnY
            .Width = 37
            .Height = 27
            .FontStyle = FontStyle.Regular

            .UniqueName = "btnSpurCreateInCAD"
        End With

        columnX = intFormWidthStandard(1)
        columnY += CShort(columnSpacingY * 3)

        ' leftP is the 120 px label zone. Labels start at columnX, the pinion field at columnX +
        ' 120, and the gear field columnSpacingX further right.
        Dim leftP As Short = 120
        Dim leftF As Short = CShort(columnX + leftP)
        Dim leftG As Short = CShort(leftF + columnSpacingX)
        Dim myTextBoxKC As TextBoxKC
        Dim myLabel As LabelKC

        myLabelKC = New LabelKC
        colSpurExpCAD.Add(myLabelKC)
        myLabelKC.Text = Default1.objOptions.Language.PINION.ToString
        myLabelKC.PropertyName = "PINION"
        ' The PINION and GEAR headings start half a default width into their columns, use centred
        ' alignment and a 14 pt font.
        myLabelKC.Left = CShort(leftF + defaultWidth / 2)
        myLabelKC.Text_Alignment = TextAlignment.Center
        myLabelKC.Top = columnY
        myLabelKC.FontSize = 14

        myLabelKC = New LabelKC
        colSpurExpCAD.Add(myLabelKC)
        myLabelKC.Text = Default1.objOptions.Language.GEAR.ToString
        myLabelKC.PropertyName = "GEAR"
        myLabelKC.Left = CShort(leftG + defaultWidth / 2)
        myLabelKC.Text_Alignment = TextAlignment.Center
        myLabelKC.Top = columnY
        myLabelKC.FontSize = 14

        columnY += CShort(columnSpacingY + 5)

        myTextBoxKC = New TextBoxKC
        colSpurExpCAD.Add(myTextBoxKC)
        With myTextBoxKC
            .IsReadOnly = False
            .Text = ""
            .Left = leftF
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight

        End With

        ' Both shrinkage boxes use PropertyName Shrinkage_Rate. They differ only in their
        ' component (objSpurGear1 or objSpurGear2) and their PinionGearBoth side.
        With myTextBoxKC
            .Components.Add(DefaultGTX.objSpurGear1)
            .ForPinionGearBoth = PinionGearBoth.Pinion
            .PropertyName = "Shrinkage_Rate"
            ' TabIndex 3 and 4 make focus move from the pinion shrinkage box to the gear shrinkage
            ' box.
            .TabIndex = 3

        End With

        myLabel = New LabelKC
        colSpurExpCAD.Add(myLabel)
        With myLabel
            .Text = Default1.objOptions.Language.Shrinkage_Rate.ToString & ":"
            .PropertyName = "Shrinkage_Rate"
            .Top = columnY + 3
            .Left = leftF - leftP

        End With

        myTextBoxKC = New TextBoxKC
        colSpurExpCAD.Add(myTextBoxKC)
        With myTextBoxKC
            .IsReadOnly = False
            .Text = ""
            .Left = leftG
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight

        End With

        With myTextBoxKC
            .Components.Add(DefaultGTX.objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Gear
            .PropertyName = "Shrinkage_Rate"
            .TabIndex = 4
        End With

        columnY += CShort(columnSpacingY + 5)

        myLabel = New LabelKC
        colSpurExpCAD.Add(myLabel)
        With myLabel
            ' The limit is only shown as text; nothing in this method checks the entered rate. In
            ' this notation, 0.0025 means 0.25%.
            .Text = "Must be <= 0.050 (0.0025 = 0.25%)"
            .PropertyName = ""
            .Top = columnY + 3
            .Left = leftF - leftP

        End With

        columnY += CShort(columnSpacingY - 5)

        myLabel = New LabelKC
        colSpurExpCAD.Add(myLabel)
        With myLabel
            ' A second hint line, 5 px tighter than a normal row step, that ties the shrinkage
            ' rate to the Tooth Entities options of the create combo.
            .Text = "Used with Create in CAD > Tooth Entities options."
            .PropertyName = ""
            .Top = columnY + 3
            .Left = leftF - leftP
        End With

    End Sub


End Module
