' Builds the expanded-view spline controls for four panels: annotation buttons, a go/no-go gage
' table for internal and external splines, CAD creation options, and a hub/shaft fit chart with
' deviation readouts. Each sub creates or reuses controls, sets their size and position, and
' appends them to that panel's own collection (colSplinesExpAnnotate, colSplinesExpGoNoGo,
' colSplinesExpCAD, colSplinesExpChart). A control is tied to a data object through Components.Add
' (objSplineINT, objSplineEXT or objFormControls) together with a PropertyName. Vertical layout
' runs through the shared columnY, which each sub resets on entry and then advances by
' columnSpacingY plus fixed gaps, so no sub depends on where another left off. The one tab strip
' mySplineTabCAD goes into three of the collections but receives its tabs and geometry only in
' CreateControlsSplinesExpCAD.
Partial Module CreateControls

    ''' <summary>
    ''' Lays out a property grid on the left and a vertical stack of four 90x36 text buttons centred
    ''' in the space to its right.
    ''' </summary>
    Public Sub CreateControlsSplinesExpAnnotate()

        'tab
        colSplinesExpAnnotate.Add(mySplineTabCAD)

        Dim propPreviewSheet As New PropertyGridKC
        colSplinesExpAnnotate.Add(propPreviewSheet)
        With propPreviewSheet
            .Left = intFormWidthStandard(1)
            .Width = 225
            .Top = 50
            ' Height is computed from the grid's own Top, so Top must be assigned first: 500 - 50
            ' - 10 gives 440, putting the bottom edge at 490.
            .Height = 500 - .Top - 10
        End With

        Dim intHorizPos As Int16 = intFormWidthStandard(1)

        ' The first button sits three row spacings below 90, and each later button moves down
        ' another three, which keeps the 36-pixel-tall buttons from overlapping as long as
        ' columnSpacingY is at least 12.
        columnY = 90
        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        ' Centres the button column between the grid's right edge and intFormWidthStandard(2),
        ' then shifts it left by 55. With illustrative edges 10 and 700: 10 + 225 = 235, (235 +
        ' 700) / 2 = 467.5, which the Int16 assignment rounds half-to-even to 468, and 468 - 55 =
        ' 413, so the 90-wide button spans 413 to 503 with its centre about 10 pixels left of the
        ' midpoint.
        intHorizPos = intFormWidthStandard(1) + propPreviewSheet.Width
        intHorizPos = (intHorizPos + intFormWidthStandard(2)) / 2
        intHorizPos = intHorizPos - CInt(35) - 20

        Dim btnSplineLoadDefault = New ButtonTxtKC
        colSplinesExpAnnotate.Add(btnSplineLoadDefault)
        btnSplineLoadDefault.Text1 = "Load Default"
        btnSplineLoadDefault.Text2 = "Annotation"
        btnSplineLoadDefault.Width = 90
        btnSplineLoadDefault.Height = 36
        With btnSplineLoadDefault
            ' All four buttons here are attached to objFormControls rather than to a spline
            ' object, and each uses one string as both PropertyName and UniqueName.
            .Components.Add(objFormControls)
            .PropertyName = "btnSplineLoadDefaultAnno"
            .UniqueName = "btnSplineLoadDefaultAnno"
            .Left = intHorizPos
            .Top = columnY
        End With

        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        Dim btnSplineSaveasDefault = New ButtonTxtKC
        colSplinesExpAnnotate.Add(btnSplineSaveasDefault)
        btnSplineSaveasDefault.Text1 = "Save as"
        btnSplineSaveasDefault.Text2 = "Default"
        btnSplineSaveasDefault.Width = 90
        btnSplineSaveasDefault.Height = 36
        With btnSplineSaveasDefault
            .Components.Add(objFormControls)
            .PropertyName = "btnSplineSaveasDefault"
            .UniqueName = "btnSplineSaveasDefault"
            .Left = intHorizPos
            .Top = columnY
        End With

        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        Dim btnSplineInsertasTable = New ButtonTxtKC
        colSplinesExpAnnotate.Add(btnSplineInsertasTable)
        btnSplineInsertasTable.Text1 = "Insert as"
        btnSplineInsertasTable.Text2 = "Table"
        btnSplineInsertasTable.Width = 90
        btnSplineInsertasTable.Height = 36
        With btnSplineInsertasTable
            .Components.Add(objFormControls)
            .PropertyName = "btnSplineInsertasTable"
            .UniqueName = "btnSplineInsertasTable"
            .Left = intHorizPos
            .Top = columnY
        End With

        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        Dim btnSplineInsertasText = New ButtonTxtKC
        colSplinesExpAnnotate.Add(btnSplineInsertasText)
        btnSplineInsertasText.Text1 = "Insert as"
        btnSplineInsertasText.Text2 = "Text"
        btnSplineInsertasText.Width = 90
        btnSplineInsertasText.Height = 36
        With btnSplineInsertasText
            .Components.Add(objFormControls)
            .PropertyName = "btnSplineInsertasText"
            .UniqueName = "btnSplineInsertasText"
            .Left = intHorizPos
            .Top = columnY
        End With

    End Sub

    ''' <summary>
    ''' Builds a two-column go/no-go gage table, internal values on the left and external values 170
    ''' pixels to the right, with one row label to the left of each row.
    ''' </summary>
    Public Sub CreateControlsSplinesExpGoNoGo()

        colSplinesExpGoNoGo.Add(mySplineTabCAD)

        ' The internal reference x is 75 past the CAD panel's left edge, and each column's
        ' controls are placed relative to its reference; the sums are narrowed to Int16, so they
        ' must stay within 32767.
        Dim intFormWidthSplineINT As Int16 = intFormWidthSplineCAD(1) + 75
        Dim intFormWidthSplineEXT As Int16 = intFormWidthSplineINT + 170

        ' columnY restarts at 90, the same starting height used by the annotate and CAD panels, so
        ' rows begin at the same height on each tab.
        columnY = 90

        Dim lblANSISplinesOnly = New LabelKC
        colSplinesExpGoNoGo.Add(lblANSISplinesOnly)
        lblANSISplinesOnly.Text = "For ANSI Splines Only"
        lblANSISplinesOnly.PropertyName = "lblANSISplinesOnly"
        lblANSISplinesOnly.Left = CInt(intFormWidthSplineINT + (defaultWidth * 2))
        lblANSISplinesOnly.Top = columnY
        lblANSISplinesOnly.FontSize = 14
        lblANSISplinesOnly.Text_Alignment = TextAlignment.Center

        columnY += columnSpacingY
        columnY += columnSpacingY

        Dim lblINT = New LabelKC
        colSplinesExpGoNoGo.Add(lblINT)
        ' Header and row label text comes from objOptions.Language while PropertyName keeps a
        ' fixed key.
        lblINT.Text = objOptions.Language.INTERNAL.ToString
        lblINT.PropertyName = "INTERNAL"
        ' Header labels sit at reference + defaultWidth. The combo boxes (0.25 + 1.5/2 = 1 default
        ' width), the text boxes (0.5 + 1/2 = 1) and the create buttons below are all centred on
        ' that same x, so a column stays aligned only if these offsets change together.
        lblINT.Left = CInt(intFormWidthSplineINT + (defaultWidth))
        lblINT.Top = columnY
        lblINT.FontSize = 14
        lblINT.Text_Alignment = TextAlignment.Center

        Dim lblEXT = New LabelKC
        colSplinesExpGoNoGo.Add(lblEXT)
        lblEXT.Text = objOptions.Language.EXTERNAL.ToString
        lblEXT.PropertyName = "EXTERNAL"
        lblEXT.FontSize = 14
        lblEXT.Left = CInt(intFormWidthSplineEXT + (defaultWidth))
        lblEXT.Top = columnY
        lblEXT.Text_Alignment = TextAlignment.Center

        columnY += columnSpacingY

        'type of gage
        Dim lblTypeOfGage = New LabelKC
        colSplinesExpGoNoGo.Add(lblTypeOfGage)
        lblTypeOfGage.Text = objOptions.Language.Type_of_Gage.ToString & ":"
        lblTypeOfGage.PropertyName = "Type_of_Gage"
        lblTypeOfGage.Top = columnY
        ' Row labels start defaultWidth + 10 to the left of the internal reference, leaving their
        ' text to the left of the internal boxes, which begin half a default width to its right.
        lblTypeOfGage.Left = CInt(intFormWidthSplineINT - defaultWidth - 10)

        Dim cboSplineGageTypeINT = New ComboBoxKC
        colSplinesExpGoNoGo.Add(cboSplineGageTypeINT)
        With cboSplineGageTypeINT
            ' The combo is 1.5 default widths wide and 1.5 default heights tall. With the columns
            ' 170 apart, the internal and external combos overlap once defaultWidth exceeds about
            ' 113 (1.5 x 113 ≈ 170).
            .Left = CInt(intFormWidthSplineINT + (defaultWidth * 0.25))
            .Top = columnY
            .Width = CInt(defaultWidth * 1.5)
            .Height = CInt(defaultHeight * 1.5)
            .Items.Clear()
            Dim cnt As Int16
            ' Fills the list from the internal gage enum. The external combo below uses
            ' SplineExternal's enum of the same name, so the two lists can hold different values.
            For Each foo As Object In System.Enum.GetValues(GetType(SplineInternal.CADCreatingGoNoGo))
                cnt += 1
                If cnt > 0 Then .Items.Add(foo)
            Next
            .Components.Add(objSplineINT)
            .PropertyName = "Spline_Gages_INT"
            .FontStyle = Drawing.FontStyle.Regular
        End With

        Dim cboSplineGageTypeEXT = New ComboBoxKC
        colSplinesExpGoNoGo.Add(cboSplineGageTypeEXT)
        With cboSplineGageTypeEXT
            .Left = CInt(intFormWidthSplineEXT + (defaultWidth * 0.25))
            .Top = columnY
            .Width = CInt(defaultWidth * 1.5)
            .Height = CInt(defaultHeight * 1.5)
            .Items.Clear()
            Dim cnt As Int16
            For Each foo As Object In System.Enum.GetValues(GetType(SplineExternal.CADCreatingGoNoGo))
                cnt += 1
                If cnt > 0 Then .Items.Add(foo)
            Next
            .Components.Add(objSplineEXT)
            .PropertyName = "Spline_Gages_EXT"
            .FontStyle = Drawing.FontStyle.Regular
        End With

        ' The gage-type row is followed by two spacings plus 5, more than the single spacing plus
        ' 5 between later rows, leaving room under the taller combo.
        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += 5

        Dim lblMajorDia = New LabelKC
        colSplinesExpGoNoGo.Add(lblMajorDia)
        lblMajorDia.Text = objOptions.Language.Major_Diameter.ToString & ":"
        lblMajorDia.PropertyName = "Major_Diameter"
        ' Labels sit 3 pixels below their row's columnY so their text lines up with the text boxes
        ' placed at columnY itself; every later row label uses the same +3.
        lblMajorDia.Top = columnY + 3
        lblMajorDia.Left = CInt(intFormWidthSplineINT - defaultWidth - 10)

        Dim txtGageMajorDiameterINT = New TextBoxKC
        colSplinesExpGoNoGo.Add(txtGageMajorDiameterINT)
        ' Each gage value box is read-only and starts empty. The two boxes on a row share one
        ' label but are attached to different objects (objSplineINT and objSplineEXT), so the same
        ' PropertyName on both reads from two separate objects.
        txtGageMajorDiameterINT.IsReadOnly = True
        txtGageMajorDiameterINT.Text = ""
        txtGageMajorDiameterINT.Top = columnY
        txtGageMajorDiameterINT.Left = CInt(intFormWidthSplineINT + (defaultWidth * 0.5))
        txtGageMajorDiameterINT.Width = defaultWidth
        txtGageMajorDiameterINT.Height = defaultHeight
        With txtGageMajorDiameterINT
            .Components.Add(objSplineINT)
            .PropertyName = "Gage_Major_Diameter"
        End With

        Dim txtGageMajorDiameterEXT = New TextBoxKC
        colSplinesExpGoNoGo.Add(txtGageMajorDiameterEXT)
        txtGageMajorDiameterEXT.IsReadOnly = True
        txtGageMajorDiameterEXT.Text = ""
        txtGageMajorDiameterEXT.Top = columnY
        txtGageMajorDiameterEXT.Left = CInt(intFormWidthSplineEXT + (defaultWidth * 0.5))
        txtGageMajorDiameterEXT.Width = defaultWidth
        txtGageMajorDiameterEXT.Height = defaultHeight
        With txtGageMajorDiameterEXT
            .Components.Add(objSplineEXT)
            .PropertyName = "Gage_Major_Diameter"
        End With

        columnY += columnSpacingY
        columnY += 5

        Dim lblMinorDia = New LabelKC
        colSplinesExpGoNoGo.Add(lblMinorDia)
        lblMinorDia.Text = objOptions.Language.Minor_Diameter.ToString & ":"
        lblMinorDia.PropertyName = "Minor_Diameter"
        lblMinorDia.Top = columnY + 3
        lblMinorDia.Left = CInt(intFormWidthSplineINT - defaultWidth - 10)

        Dim txtGageMinorDiameterINTNotGo = New TextBoxKC
        colSplinesExpGoNoGo.Add(txtGageMinorDiameterINTNotGo)
        txtGageMinorDiameterINTNotGo.IsReadOnly = True
        txtGageMinorDiameterINTNotGo.Text = ""
        txtGageMinorDiameterINTNotGo.Top = columnY
        txtGageMinorDiameterINTNotGo.Left = CInt(intFormWidthSplineINT + (defaultWidth * 0.5))
        txtGageMinorDiameterINTNotGo.Width = defaultWidth
        txtGageMinorDiameterINTNotGo.Height = defaultHeight
        With txtGageMinorDiameterINTNotGo
            .Components.Add(objSplineINT)
            ' On this row the columns use different property names, Diameter_Minor_Maximum for
            ' internal and Diameter_True_Involute_Form for external, so renaming one does not
            ' carry over to the other.
            .PropertyName = "Diameter_Minor_Maximum"
        End With

        Dim txtGageMinorDiameterEXTNotGo = New TextBoxKC
        colSplinesExpGoNoGo.Add(txtGageMinorDiameterEXTNotGo)
        txtGageMinorDiameterEXTNotGo.IsReadOnly = True
        txtGageMinorDiameterEXTNotGo.Text = ""
        txtGageMinorDiameterEXTNotGo.Top = columnY
        txtGageMinorDiameterEXTNotGo.Left = CInt(intFormWidthSplineEXT + (defaultWidth * 0.5))
        txtGageMinorDiameterEXTNotGo.Width = defaultWidth
        txtGageMinorDiameterEXTNotGo.Height = defaultHeight
        With txtGageMinorDiameterEXTNotGo
            .Components.Add(objSplineEXT)
            .PropertyName = "Diameter_True_Involute_Form"
        End With

        columnY += columnSpacingY
        columnY += 5

        Dim lblSpaceWidth_Plug = New LabelKC
        colSplinesExpGoNoGo.Add(lblSpaceWidth_Plug)
        lblSpaceWidth_Plug.Text = objOptions.Language.Gage_Space_Width.ToString & ":"
        lblSpaceWidth_Plug.PropertyName = "Gage_Space_Width"
        lblSpaceWidth_Plug.Top = columnY + 3
        lblSpaceWidth_Plug.Left = CInt(intFormWidthSplineINT - defaultWidth - 10)

        Dim txtGageSpaceWidthINTGO = New TextBoxKC
        colSplinesExpGoNoGo.Add(txtGageSpaceWidthINTGO)
        txtGageSpaceWidthINTGO.IsReadOnly = True
        txtGageSpaceWidthINTGO.Text = ""
        txtGageSpaceWidthINTGO.Top = columnY
        txtGageSpaceWidthINTGO.Left = CInt(intFormWidthSplineINT + (defaultWidth * 0.5))
        txtGageSpaceWidthINTGO.Width = defaultWidth
        txtGageSpaceWidthINTGO.Height = defaultHeight
        With txtGageSpaceWidthINTGO
            .Components.Add(objSplineINT)
            ' Under the shared space-width label, the internal box reads Gage_Tooth_Thickness and
            ' the external box reads Gage_Space_Width.
            .PropertyName = "Gage_Tooth_Thickness"
        End With

        Dim txtGageSpaceWidthEXTGO = New TextBoxKC
        colSplinesExpGoNoGo.Add(txtGageSpaceWidthEXTGO)
        txtGageSpaceWidthEXTGO.IsReadOnly = True
        txtGageSpaceWidthEXTGO.Text = ""
        txtGageSpaceWidthEXTGO.Top = columnY
        txtGageSpaceWidthEXTGO.Left = CInt(intFormWidthSplineEXT + (defaultWidth * 0.5))
        txtGageSpaceWidthEXTGO.Width = defaultWidth
        txtGageSpaceWidthEXTGO.Height = defaultHeight
        With txtGageSpaceWidthEXTGO
            .Components.Add(objSplineEXT)
            .PropertyName = "Gage_Space_Width"
        End With

        columnY += columnSpacingY
        columnY += 5

        Dim lblPinDia = New LabelKC
        colSplinesExpGoNoGo.Add(lblPinDia)
        lblPinDia.Text = objOptions.Language.Pin_Diameter.ToString & ":"
        lblPinDia.PropertyName = "Pin_Diameter"
        lblPinDia.Top = columnY + 3
        lblPinDia.Left = CInt(intFormWidthSplineINT - defaultWidth - 10)

        Dim txtGagePinDiaINT = New TextBoxKC
        colSplinesExpGoNoGo.Add(txtGagePinDiaINT)
        txtGagePinDiaINT.IsReadOnly = True
        txtGagePinDiaINT.Text = ""
        txtGagePinDiaINT.Top = columnY
        txtGagePinDiaINT.Left = CInt(intFormWidthSplineINT + (defaultWidth * 0.5))
        txtGagePinDiaINT.Width = defaultWidth
        txtGagePinDiaINT.Height = defaultHeight
        With txtGagePinDiaINT
            .Components.Add(objSplineINT)
            .PropertyName = "Pin_Diameter_GoNoGo"
        End With

        Dim txtGagePinDiaEXT = New TextBoxKC
        colSplinesExpGoNoGo.Add(txtGagePinDiaEXT)
        txtGagePinDiaEXT.IsReadOnly = True
        txtGagePinDiaEXT.Text = ""
        txtGagePinDiaEXT.Top = columnY
        txtGagePinDiaEXT.Left = CInt(intFormWidthSplineEXT + (defaultWidth * 0.5))
        txtGagePinDiaEXT.Width = defaultWidth
        txtGagePinDiaEXT.Height = defaultHeight
        With txtGagePinDiaEXT
            .Components.Add(objSplineEXT)
            .PropertyName = "Pin_Diameter_GoNoGo"
        End With

        columnY += columnSpacingY 'measurement pin
        columnY += 5

        Dim lblMeasurementBetweenPins = New LabelKC
        colSplinesExpGoNoGo.Add(lblMeasurementBetweenPins)
        ' This text and the teeth-in-sector text below are fixed English strings rather than
        ' entries from objOptions.Language.
        lblMeasurementBetweenPins.Text = "Between Pins"
        lblMeasurementBetweenPins.PropertyName = "Measurement_Between_Pins"
        lblMeasurementBetweenPins.Top = columnY + 3
        lblMeasurementBetweenPins.Left = CInt(intFormWidthSplineINT - defaultWidth - 10)

        Dim txtMeasurementOverPinsNotGoINT = New TextBoxKC
        colSplinesExpGoNoGo.Add(txtMeasurementOverPinsNotGoINT)
        txtMeasurementOverPinsNotGoINT.IsReadOnly = True
        txtMeasurementOverPinsNotGoINT.Text = ""
        txtMeasurementOverPinsNotGoINT.Top = columnY
        txtMeasurementOverPinsNotGoINT.Left = CInt(intFormWidthSplineINT + (defaultWidth * 0.5))
        txtMeasurementOverPinsNotGoINT.Width = defaultWidth
        txtMeasurementOverPinsNotGoINT.Height = defaultHeight
        With txtMeasurementOverPinsNotGoINT
            .Components.Add(objSplineINT)
            .PropertyName = "Measurement_Over_Pins_NotGo_Sector_Plug"
        End With

        Dim txtMeasurementOverPinsNotGoEXT = New TextBoxKC
        colSplinesExpGoNoGo.Add(txtMeasurementOverPinsNotGoEXT)
        txtMeasurementOverPinsNotGoEXT.IsReadOnly = True
        txtMeasurementOverPinsNotGoEXT.Text = ""
        txtMeasurementOverPinsNotGoEXT.Top = columnY
        txtMeasurementOverPinsNotGoEXT.Left = CInt(intFormWidthSplineEXT + (defaultWidth * 0.5))
        txtMeasurementOverPinsNotGoEXT.Width = defaultWidth
        txtMeasurementOverPinsNotGoEXT.Height = defaultHeight
        With txtMeasurementOverPinsNotGoEXT
            .Components.Add(objSplineEXT)
            .PropertyName = "Measurement_Over_Pins_NotGo_Sector_Plug"
        End With

        columnY += columnSpacingY 'no teeth
        columnY += 5

        Dim lblNumberOfTeethIN_Sector = New LabelKC
        colSplinesExpGoNoGo.Add(lblNumberOfTeethIN_Sector)
        lblNumberOfTeethIN_Sector.Text = "Teeth in Sector"
        lblNumberOfTeethIN_Sector.PropertyName = "Number_of_teeth_in_Sector"
        lblNumberOfTeethIN_Sector.Top = columnY + 3
        lblNumberOfTeethIN_Sector.Left = CInt(intFormWidthSplineINT - defaultWidth - 10)

        Dim txtNumberOfTeethNotGoINT = New TextBoxKC
        colSplinesExpGoNoGo.Add(txtNumberOfTeethNotGoINT)
        txtNumberOfTeethNotGoINT.IsReadOnly = True
        txtNumberOfTeethNotGoINT.Text = ""
        txtNumberOfTeethNotGoINT.Top = columnY
        txtNumberOfTeethNotGoINT.Left = CInt(intFormWidthSplineINT + (defaultWidth * 0.5))
        txtNumberOfTeethNotGoINT.Width = defaultWidth
        txtNumberOfTeethNotGoINT.Height = defaultHeight
        With txtNumberOfTeethNotGoINT
            .Components.Add(objSplineINT)
            .PropertyName = "intNumberOfTeethGoNoGoSector"
        End With

        Dim txtNumberOfTeethNotGoEXT = New TextBoxKC
        colSplinesExpGoNoGo.Add(txtNumberOfTeethNotGoEXT)
        txtNumberOfTeethNotGoEXT.IsReadOnly = True
        txtNumberOfTeethNotGoEXT.Text = ""
        txtNumberOfTeethNotGoEXT.Top = columnY
        txtNumberOfTeethNotGoEXT.Left = CInt(intFormWidthSplineEXT + (defaultWidth * 0.5))
        txtNumberOfTeethNotGoEXT.Width = defaultWidth
        txtNumberOfTeethNotGoEXT.Height = defaultHeight
        With txtNumberOfTeethNotGoEXT
            .Components.Add(objSplineEXT)
            .PropertyName = "intNumberOfTeethGoNoGoSector"
        End With

        columnY += columnSpacingY
        ' An extra 50 pixels separates the value rows from the two create buttons.
        columnY += 50

        Dim btnCreateinCadGoINT = New ButtonImgKC
        colSplinesExpGoNoGo.Add(btnCreateinCadGoINT)
        With btnCreateinCadGoINT
            ' Image 0 is the normal picture and image 6 the disabled one, both from
            ' Form1.ImageList1, so reordering that list changes these buttons.
            .Image = Form1.ImageList1.Images(0) : .ImageDisabled = Form1.ImageList1.Images(6)
            .Top = columnY
            .Width = 37
            ' Left is computed from .Width, so Width must already be 37 here. Half of it, 18.5, is
            ' subtracted to centre the button on reference + defaultWidth. Because the result
            ' always ends in .5, CInt rounds it to the nearest even integer.
            .Left = CInt(intFormWidthSplineINT + defaultWidth - (.Width * 0.5))
            .Height = 27
            .FontStyle = Drawing.FontStyle.Regular
            ' Both go/no-go create buttons are flagged IsPROFeature and differ only in UniqueName
            ' and column. The CAD create button built later does not set this flag.
            .IsPROFeature = True
            .UniqueName = "btnSplineCreateGoNotGoINT"
        End With

        Dim btnCreateinCadGoEXT = New ButtonImgKC
        colSplinesExpGoNoGo.Add(btnCreateinCadGoEXT)
        With btnCreateinCadGoEXT
            .Image = Form1.ImageList1.Images(0) : .ImageDisabled = Form1.ImageList1.Images(6)
            .Width = 37
            .Left = CInt(intFormWidthSplineEXT + defaultWidth - (.Width * 0.5))
            .Top = columnY
            .Height = 27
            .FontStyle = Drawing.FontStyle.Regular
            .IsPROFeature = True
            .UniqueName = "btnSplineCreateGoNotGoEXT"
        End With

    End Sub

    ''' <summary>
    ''' Fills the shared tab strip mySplineTabCAD with three tabs, then lays out one column with the
    ''' tooth-pattern choice, the CAD target choice and the create button.
    ''' </summary>
    Public Sub CreateControlsSplinesExpCAD()

        colSplinesExpCAD.Add(mySplineTabCAD)

        With mySplineTabCAD
            ' Tabs are appended in the order Create, Annotate, GoNotGoGage, with display names
            ' from objOptions.Language and fixed PropertyName keys. Each call appends three more
            ' tabs to colTabs, so calling the sub twice leaves six.
            Dim tabCreate As New TabKC
            tabCreate.Name = objOptions.Language.Create
            tabCreate.PropertyName = "Create"
            .colTabs.Add(tabCreate)

            Dim tabAnnotate As New TabKC
            tabAnnotate.Name = objOptions.Language.Annotate
            tabAnnotate.PropertyName = "Annotate"
            .colTabs.Add(tabAnnotate)

            Dim tabGoNotGoGage As New TabKC
            tabGoNotGoGage.Name = objOptions.Language.GoNotGoGage
            tabGoNotGoGage.PropertyName = "GoNotGoGage"
            .colTabs.Add(tabGoNotGoGage)

            .UniqueName = "SplineCAD"
            ' Top 26 and Height 20 put the strip between y=26 and y=46, above the panel rows that
            ' start at 90.
            .Top = 26 'NO OTHER TABS
            .Height = 20
            .Left = intFormWidthSplineCAD(1)
            ' The strip spans the CAD panel less 10 pixels; with illustrative edges 400 and 900
            ' the width is 900 - 400 - 10 = 490.
            .Width = CInt(intFormWidthSplineCAD(2) - intFormWidthSplineCAD(1) - 10)
            .TextCentered = True
        End With

        ' This column starts 100 past the panel edge, 25 further in than the go/no-go internal
        ' reference of 75.
        Dim intFormWidthSplineINT As Int16 = intFormWidthSplineCAD(1) + 100

        columnY = 90

        Dim tooth_pattern_CAD = New LabelKC
        colSplinesExpCAD.Add(tooth_pattern_CAD)
        tooth_pattern_CAD.Text = objOptions.Language.Tooth_Pattern_in_CAD.ToString & ":"
        tooth_pattern_CAD.PropertyName = "Tooth_Pattern_in_CAD"
        tooth_pattern_CAD.Top = columnY
        tooth_pattern_CAD.Left = intFormWidthSplineINT

        columnY += columnSpacingY

        Dim cboSplineTeethPattern = New ComboBoxKC
        colSplinesExpCAD.Add(cboSplineTeethPattern)
        With cboSplineTeethPattern
            .Left = intFormWidthSplineINT
            .Top = columnY
            ' Both combos in this column use the same width, 2.2 default widths rounded by CInt,
            ' so their edges line up.
            .Width = CInt(defaultWidth * 2.2)
            .Height = defaultHeight
            .Items.Clear()
            For Each foo As Object In System.Enum.GetValues(GetType(SplineInherit.TeethToPattern))
                .Items.Add(foo)
            Next
            ' One combo serves both spline objects: it is attached to objSplineINT and to
            ' objSplineEXT under the same Teeth_To_Pattern property.
            .Components.Add(objSplineINT)
            .Components.Add(objSplineEXT)
            .PropertyName = "Teeth_To_Pattern"
            .FontStyle = Drawing.FontStyle.Regular
        End With

        columnY += CInt(columnSpacingY * 2)

        Dim create_in_CAD = New LabelKC
        colSplinesExpCAD.Add(create_in_CAD)
        create_in_CAD.Text = objOptions.Language.Create_in_CAD.ToString & ":"
        create_in_CAD.PropertyName = "Create_in_CAD"
        create_in_CAD.Top = columnY
        create_in_CAD.Left = intFormWidthSplineINT

        columnY += columnSpacingY

        ' cboSplineCreateInCAD is not created in this sub. The existing instance is added to the
        ' collection, so Items.Clear below is what stops a repeated call from doubling its list.
        colSplinesExpCAD.Add(cboSplineCreateInCAD)
        With cboSplineCreateInCAD
            .Left = intFormWidthSplineINT
            .Top = columnY
            .Width = CInt(defaultWidth * 2.2)
            .Height = defaultHeight
            .Items.Clear()
            For Each foo In System.Enum.GetValues(GetType(SplineCreateInCAD))
                .Items.Add(foo)
            Next
            ' Shows the second enum value (index 1) as the initial text. SplineCreateInCAD must
            ' therefore have at least two members, or Items.Item(1) throws.
            .Text = .Items.Item(1).ToString
            ' This combo is attached to objFormControls rather than to the spline objects.
            .Components.Add(objFormControls)
            .PropertyName = "cboSplineCreateInCAD"
        End With

        columnY += columnSpacingY

        columnY += 50 'space

        ' The create button is also an existing instance. It uses the same image pair as the
        ' go/no-go buttons but sits a fixed 100 pixels right of the column edge instead of
        ' centring on a computed x.
        colSplinesExpCAD.Add(btnSplineCreateInCAD)
        With btnSplineCreateInCAD
            .Image = Form1.ImageList1.Images(0) : .ImageDisabled = Form1.ImageList1.Images(6)
            .Left = CInt(intFormWidthSplineINT + 100)
            .Top = columnY
            .Width = 37
            .Height = 27
            .UniqueName = "btnSplineCreateInCAD"
        End With
    End Sub

    ''' <summary>
    ''' Builds the fit panel: a heading, a 300x300 chart attached to both spline objects, and two
    ''' read-only groups of micrometre deviations, HUB attached to objSplineINT and SHAFT to
    ''' objSplineEXT.
    ''' </summary>
    Public Sub CreateControlsSplinesExpChart()

        'heading 
        Dim lblSpace_Width_Tooth_Thickness_Fit = New LabelKC
        colSplinesExpChart.Add(lblSpace_Width_Tooth_Thickness_Fit)
        lblSpace_Width_Tooth_Thickness_Fit.Text = objOptions.Language.Space_Width_Tooth_Thickness_Fit.ToString & ":"
        lblSpace_Width_Tooth_Thickness_Fit.PropertyName = "Space_Width_Tooth_Thickness_Fit"
        ' The heading's Left is the panel midpoint less 10; with illustrative edges 1000 and 1500
        ' that is 1000 + 250 - 10 = 1240. Because / yields a Double, CInt rounds an odd span's .5
        ' to even.
        lblSpace_Width_Tooth_Thickness_Fit.Left = CInt(intFormWidthSplineChart(1) + ((intFormWidthSplineChart(2) - intFormWidthSplineChart(1)) / 2) - 10)
        lblSpace_Width_Tooth_Thickness_Fit.Top = 40
        lblSpace_Width_Tooth_Thickness_Fit.FontSize = 16
        lblSpace_Width_Tooth_Thickness_Fit.Text_Alignment = TextAlignment.Center
        ' Among the controls in this sub, only this heading sets VisibleEnabledOnExpandedOnly.
        lblSpace_Width_Tooth_Thickness_Fit.VisibleEnabledOnExpandedOnly = True

        'chart
        Dim chartSplineSpaceWidthToothThickness = New ChartKC
        colSplinesExpChart.Add(chartSplineSpaceWidthToothThickness)
        chartSplineSpaceWidthToothThickness.Width = 300
        chartSplineSpaceWidthToothThickness.Height = 300
        chartSplineSpaceWidthToothThickness.Title = "HUB       SHAFT"
        chartSplineSpaceWidthToothThickness.FontSize = 14
        chartSplineSpaceWidthToothThickness.Top = 100
        ' The chart starts 20 pixels inside the panel's left edge, which the label and box columns
        ' below are measured against.
        chartSplineSpaceWidthToothThickness.Left = CInt(intFormWidthSplineChart(1) + 20)
        With chartSplineSpaceWidthToothThickness
            .Components.Add(objSplineEXT)
            .Components.Add(objSplineINT)
            ' The micrometre unit matches the _um properties shown in the text boxes to the right.
            .SubText = "Deviations, in um"
        End With

        'READ ONLY
        'settings that dont change
        'hub / shaft
        Dim intFormWidthSplineMeas As Int16 = intFormWidthSplineChart(1) + 350
        ' The chart covers Chart(1) + 20 to + 320. Labels at + 350 therefore start 30 pixels past
        ' it, and the numeric boxes at + 400 leave 50 pixels for label text.
        Dim intNumericLeft As Int16 = intFormWidthSplineChart(1) + 400
        ' Rows here start at 120, below the chart's top of 100, regardless of where other subs
        ' left columnY.
        columnY = 120

        ' The HUB and SHAFT headings and all label and text-box pairs below are existing instances
        ' that this sub adds and configures rather than creates.
        colSplinesExpChart.Add(lblHubFit)
        With lblHubFit
            .Text = "HUB:"
            .Top = columnY + 3
            .Left = intFormWidthSplineMeas

            .FontSize = 14
        End With
        ' Each row, including the heading row, advances one spacing plus 5.
        columnY += columnSpacingY 'hub
        columnY += 5 'hub

        colSplinesExpChart.Add(lblAee)
        With lblAee
            .Text = "Tact:"
            .Top = columnY + 3
            .Left = intFormWidthSplineMeas
        End With

        ' Hub values come from objSplineINT. The shaft group below uses objSplineEXT with partly
        ' the same property names (Teff_um, Tact_um), so only the attached object keeps the two
        ' groups apart.
        colSplinesExpChart.Add(txtAee)
        With txtAee
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = intNumericLeft
            .Width = defaultWidth
            .Height = defaultHeight

            .Components.Add(objSplineINT)
            .PropertyName = "Tact_um"
        End With

        columnY += columnSpacingY
        columnY += 5

        colSplinesExpChart.Add(lblAeiE)
        With lblAeiE
            .Text = "Teff:"
            .Top = columnY + 3
            .Left = intFormWidthSplineMeas
        End With

        colSplinesExpChart.Add(txtAeiE)
        With txtAeiE
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = intNumericLeft
            .Width = defaultWidth
            .Height = defaultHeight

            .Components.Add(objSplineINT)
            .PropertyName = "Teff_um"
        End With

        columnY += columnSpacingY
        columnY += 5

        colSplinesExpChart.Add(lblAei)
        With lblAei
            .Text = "Ae:"
            .Top = columnY + 3
            .Left = intFormWidthSplineMeas
        End With

        colSplinesExpChart.Add(txtAei)
        With txtAei
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = intNumericLeft
            .Width = defaultWidth
            .Height = defaultHeight

            .Components.Add(objSplineINT)
            .PropertyName = "Ae_um"
        End With

        ' Three spacings open a gap between the hub and shaft groups.
        columnY += columnSpacingY
        columnY += columnSpacingY
        columnY += columnSpacingY

        colSplinesExpChart.Add(lblShaftFit)
        With lblShaftFit
            .Text = "SHAFT:"
            .Top = columnY + 3
            .Left = intFormWidthSplineMeas

            .FontSize = 14
        End With
        columnY += columnSpacingY
        columnY += 5

        ' The shaft rows run As, Teff, Tact, the reverse of the hub's Tact, Teff, Ae, so the same
        ' row position holds different quantities in the two groups.
        colSplinesExpChart.Add(lblAse)
        With lblAse
            .Text = "As:"
            .Top = columnY + 3
            .Left = intFormWidthSplineMeas
        End With

        colSplinesExpChart.Add(txtAse)
        With txtAse
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = intNumericLeft
            .Width = defaultWidth
            .Height = defaultHeight

            .Components.Add(objSplineEXT)
            .PropertyName = "As_um"
        End With

        columnY += columnSpacingY
        columnY += 5

        colSplinesExpChart.Add(lblAseE)
        With lblAseE
            .Text = "Teff:"
            .Top = columnY + 3
            .Left = intFormWidthSplineMeas
        End With

        colSplinesExpChart.Add(txtAseE)
        With txtAseE
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = intNumericLeft
            .Width = defaultWidth
            .Height = defaultHeight

            .Components.Add(objSplineEXT)
            .PropertyName = "Teff_um"
        End With

        columnY += columnSpacingY
        columnY += 5

        colSplinesExpChart.Add(lblAsi)
        With lblAsi
            .Text = "Tact:"
            .Top = columnY + 3
            .Left = intFormWidthSplineMeas
        End With

        colSplinesExpChart.Add(txtAsi)
        With txtAsi
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = intNumericLeft
            .Width = defaultWidth
            .Height = defaultHeight

            .Components.Add(objSplineEXT)
            .PropertyName = "Tact_um"
        End With

        ' Leaves columnY one row below the last shaft box; nothing further in this sub reads it.
        columnY += columnSpacingY

    End Sub


End Module
