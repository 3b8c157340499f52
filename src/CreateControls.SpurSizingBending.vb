' Builds the bending-strength page of the spur gear sizing view by creating labels, read-only
' result boxes, a loading-type selector and three option checkboxes, and adding every one of them
' to colSpurExpSizingBending, which the existing tab and refresh button join first. Controls are
' placed on a grid: a caption column to the left, a pinion column and a gear column, with the
' module-level columnY acting as a running row cursor that each row advances by columnSpacingY.
' Each pinion value box is linked to objSpurSizingp and each gear box to objSpurSizingg, with the
' same PropertyName on both, so the linked object, not the name, decides which gear a box shows.
' The checkboxes are linked to both objects of a pair under one property name. Because columnY is
' shared state, it is reset at the start; any code that builds later rows must run after this
' method.
Partial Module CreateControls
    ''' <summary>
    ''' Adds the tab and the refresh button to the collection before any new control, so they lead
    ''' the collection and later code that walks it meets them first.
    ''' </summary>
    Public Sub CreateControlsSpurSizingBending()
        colSpurExpSizingBending.Add(mySpurSizingTab)
        colSpurExpSizingBending.Add(btnSpurSizingRefresh)

        ' Horizontal offset of each row caption from the pinion column; captions start this far to
        ' the left of leftColumnX, and checkboxes start at half of it.
        Dim propertywidth As Short = 190
        ' Places the pinion column 170 units right of the standard form width entry, converted to
        ' Short; if intFormWidthStandard(1) were 600, leftColumnX would be 770, captions would sit
        ' at 580 and checkboxes at 675. A sum above 32767 makes the Short conversion throw an
        ' OverflowException.
        Dim leftColumnX As Short = CType(intFormWidthStandard(1) + 170, Short)
        Dim rightColumnX As Short = leftColumnX + columnSpacingX
        ' Restarts the shared row cursor, since columnY is module-level and would otherwise keep
        ' the value left by the last layout routine that used it.
        columnY = 80

        Dim cboMaterialData As New ComboBoxKC
        colSpurExpSizingBending.Add(cboMaterialData)
        ' The loading-type selector is the only editable field on the page besides the checkboxes
        ' and takes its choices straight from the LoadingType enumeration.
        With cboMaterialData

            .Left = leftColumnX
            .Top = columnY
            ' The width equals defaultWidth plus the column spacing, so the box runs from the left
            ' edge of the pinion column to the right edge of the gear column: leftColumnX +
            ' defaultWidth + columnSpacingX equals rightColumnX + defaultWidth.
            .Width = defaultWidth + columnSpacingX
            .Height = defaultHeight
            .Items.Clear()
            ' Adds each enum member, not its name string, in declaration order, so a member added
            ' to LoadingType appears in the list without changes here.
            For Each el In System.Enum.GetValues(GetType(LoadingType))
                .Items.Add(el)
            Next
            ' Both spur gear objects are linked with PinionGearBoth.Both, so the single selection
            ' applies to pinion and gear together instead of needing one box per column.
            .Components.Add(objSpurGear1)
            .Components.Add(objSpurGear2)
            .ForPinionGearBoth = PinionGearBoth.Both
            .PropertyName = "LoadingType"
            .FontStyle = FontStyle.Regular
        End With

        ' This caption's text is the loading-type heading even though the variable name speaks of
        ' an angle; its PropertyName repeats the Language member name rather than a data property.
        Dim lblLoadingAngle = New LabelKC
        colSpurExpSizingBending.Add(lblLoadingAngle)
        lblLoadingAngle.Text = Default1.objOptions.Language.Type_of_Loading
        lblLoadingAngle.PropertyName = "Type_of_Loading"
        lblLoadingAngle.Left = leftColumnX - propertywidth
        ' Captions are lowered by 3 relative to the box on their row; every caption below uses the
        ' same offset.
        lblLoadingAngle.Top = columnY + 3

        ' Two increments leave one empty row between the selector and the column headings.
        columnY += columnSpacingY
        columnY += columnSpacingY

        Dim lblLoadAngleP = New LabelKC
        colSpurExpSizingBending.Add(lblLoadAngleP)
        lblLoadAngleP.Text = Default1.objOptions.Language.PINION.ToString
        lblLoadAngleP.PropertyName = "PINION"
        ' Starts each heading half a column width into its column, with centered text, so PINION
        ' and GEAR appear over the middle of the boxes below them.
        lblLoadAngleP.Left = leftColumnX + (defaultWidth / 2)
        lblLoadAngleP.Top = columnY
        lblLoadAngleP.FontSize = 14
        lblLoadAngleP.Text_Alignment = TextAlignment.Center

        Dim lblLoadAngleG = New LabelKC
        colSpurExpSizingBending.Add(lblLoadAngleG)
        lblLoadAngleG.Text = Default1.objOptions.Language.GEAR.ToString
        lblLoadAngleG.PropertyName = "GEAR"
        lblLoadAngleG.FontSize = 14
        lblLoadAngleG.Left = rightColumnX + (defaultWidth / 2)
        lblLoadAngleG.Top = columnY
        lblLoadAngleG.Text_Alignment = TextAlignment.Center

        columnY += columnSpacingY

        ' From here on each row follows one pattern: a read-only empty box in the pinion column
        ' linked to objSpurSizingp, a caption to the left and a matching box in the gear column
        ' linked to objSpurSizingg, both with the same PropertyName. The text starts empty and is
        ' left to be filled from the linked object.
        Dim tActP = New TextBoxKC
        colSpurExpSizingBending.Add(tActP)
        With tActP
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = leftColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingp)
            .PropertyName = "LoadPAdeg"
        End With

        ' The caption for this row is created between its two boxes; order within a row does not
        ' affect placement, because each control gets explicit Left and Top values.
        Dim lblLoadAngle = New LabelKC
        colSpurExpSizingBending.Add(lblLoadAngle)
        lblLoadAngle.Text = Default1.objOptions.Language.anL_Load_Pressure_Angle
        lblLoadAngle.PropertyName = "anL_Load_Pressure_Angle"
        lblLoadAngle.Top = columnY + 3
        lblLoadAngle.Left = leftColumnX - propertywidth

        Dim tActG = New TextBoxKC
        colSpurExpSizingBending.Add(tActG)
        With tActG
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = rightColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingg)
            .PropertyName = "LoadPAdeg"
        End With

        ' Advances the cursor one row; every row below ends with the same step, so inserting or
        ' removing a row shifts all later rows by one columnSpacingY.
        columnY += columnSpacingY

        ' Shows the height of the Lewis parabola although the variable name mentions Kt; the boxes
        ' use the data property hF_HeightofLewisParabola, which differs in spelling from the
        ' caption key.
        Dim lblTheoreticalKt = New LabelKC
        colSpurExpSizingBending.Add(lblTheoreticalKt)
        lblTheoreticalKt.Text = Default1.objOptions.Language.hF_Height_of_Lewis_Parabola
        lblTheoreticalKt.PropertyName = "hF_Height_of_Lewis_Parabola"
        lblTheoreticalKt.Top = columnY + 3
        lblTheoreticalKt.Left = leftColumnX - propertywidth

        Dim tHfP = New TextBoxKC
        colSpurExpSizingBending.Add(tHfP)
        With tHfP
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = leftColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingp)
            .PropertyName = "hF_HeightofLewisParabola"
        End With

        Dim tHfG = New TextBoxKC
        colSpurExpSizingBending.Add(tHfG)
        With tHfG
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = rightColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingg)
            .PropertyName = "hF_HeightofLewisParabola"
        End With

        columnY += columnSpacingY


        ' Caption and boxes for tooth thickness at the critical section; the variable name again
        ' does not describe its content.
        Dim lblTheoreticalKts = New LabelKC
        colSpurExpSizingBending.Add(lblTheoreticalKts)
        lblTheoreticalKts.Text = Default1.objOptions.Language.sF_Tooth_Thickness_at_Critical_Section
        lblTheoreticalKts.PropertyName = "sF_Tooth_Thickness_at_Critical_Section"
        lblTheoreticalKts.Top = columnY + 3
        lblTheoreticalKts.Left = leftColumnX - propertywidth

        Dim tsFcriticalP = New TextBoxKC
        colSpurExpSizingBending.Add(tsFcriticalP)
        With tsFcriticalP
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = leftColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingp)
            .PropertyName = "sF_ToothThicknessAtCriticalSection"
        End With

        Dim tsFcriticalG = New TextBoxKC
        colSpurExpSizingBending.Add(tsFcriticalG)
        With tsFcriticalG
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = rightColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingg)
            .PropertyName = "sF_ToothThicknessAtCriticalSection"
        End With
        columnY += columnSpacingY

        ' Helical factor row, read from the Ch property of each sizing object.
        Dim lblChelical = New LabelKC
        colSpurExpSizingBending.Add(lblChelical)
        lblChelical.Text = Default1.objOptions.Language.Ch_Helical_Factor
        lblChelical.PropertyName = "Ch_Helical_Factor"
        lblChelical.Top = columnY + 3
        lblChelical.Left = leftColumnX - propertywidth

        Dim tChelicalP = New TextBoxKC
        colSpurExpSizingBending.Add(tChelicalP)
        With tChelicalP
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = leftColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingp)
            .PropertyName = "Ch"
        End With

        Dim tChelicalG = New TextBoxKC
        colSpurExpSizingBending.Add(tChelicalG)
        With tChelicalG
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = rightColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingg)
            .PropertyName = "Ch"
        End With

        columnY += columnSpacingY

        ' Helix angle factor row, read from Kpsi.
        Dim lblKpsi = New LabelKC
        colSpurExpSizingBending.Add(lblKpsi)
        lblKpsi.Text = Default1.objOptions.Language.Kpsi_Helix_Angle_Factor
        lblKpsi.PropertyName = "Kpsi_Helix_Angle_Factor"
        lblKpsi.Top = columnY + 3
        lblKpsi.Left = leftColumnX - propertywidth

        Dim tKpsiP = New TextBoxKC
        colSpurExpSizingBending.Add(tKpsiP)
        With tKpsiP
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = leftColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingp)
            .PropertyName = "Kpsi"
        End With

        Dim tKpsiG = New TextBoxKC
        colSpurExpSizingBending.Add(tKpsiG)
        With tKpsiG
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = rightColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingg)
            .PropertyName = "Kpsi"
        End With

        columnY += columnSpacingY

        ' Minimum radius of curvature row; the data property name is a shortened form of the
        ' caption key, so both must be changed together when renaming.
        Dim lblMinRadCurve = New LabelKC
        colSpurExpSizingBending.Add(lblMinRadCurve)
        lblMinRadCurve.Text = Default1.objOptions.Language.oF_Minimum_Radius_of_Curvature
        lblMinRadCurve.PropertyName = "oF_Minimum_Radius_of_Curvature"
        lblMinRadCurve.Top = columnY + 3
        lblMinRadCurve.Left = leftColumnX - propertywidth

        Dim tMinRadiusP = New TextBoxKC
        colSpurExpSizingBending.Add(tMinRadiusP)
        With tMinRadiusP
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = leftColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingp)
            .PropertyName = "oF_MinRadOfCurvature"
        End With

        Dim tMinRadiusG = New TextBoxKC
        colSpurExpSizingBending.Add(tMinRadiusG)
        With tMinRadiusG
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = rightColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingg)
            .PropertyName = "oF_MinRadOfCurvature"
        End With

        columnY += columnSpacingY

        ' Load sharing factor row, read from mN of each sizing object.
        Dim lblNstar = New LabelKC
        colSpurExpSizingBending.Add(lblNstar)
        lblNstar.Text = Default1.objOptions.Language.mN_Load_Sharing_Factor
        lblNstar.PropertyName = "mN_Load_Sharing_Factor"
        lblNstar.Top = columnY + 3
        lblNstar.Left = leftColumnX - propertywidth

        Dim tNstarP = New TextBoxKC
        colSpurExpSizingBending.Add(tNstarP)
        With tNstarP
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = leftColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingp)
            .PropertyName = "mN"
        End With

        Dim tNstarG = New TextBoxKC
        colSpurExpSizingBending.Add(tNstarG)
        With tNstarG
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = rightColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingg)
            .PropertyName = "mN"
        End With

        columnY += columnSpacingY

        ' Helical overlap factor row, read from CV.
        Dim lblCv = New LabelKC
        colSpurExpSizingBending.Add(lblCv)
        lblCv.Text = Default1.objOptions.Language.CV_Helic_Overlap_Factor
        lblCv.PropertyName = "CV_Helic_Overlap_Factor"
        lblCv.Top = columnY + 3
        lblCv.Left = leftColumnX - propertywidth

        Dim tCverP = New TextBoxKC
        colSpurExpSizingBending.Add(tCverP)
        With tCverP
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = leftColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingp)
            .PropertyName = "CV"
        End With

        Dim tCverG = New TextBoxKC
        colSpurExpSizingBending.Add(tCverG)
        With tCverG
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = rightColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingg)
            .PropertyName = "CV"
        End With

        columnY += columnSpacingY


        ' Axial contact ratio row, read from mF.
        Dim lblAxialcontactRatio = New LabelKC
        colSpurExpSizingBending.Add(lblAxialcontactRatio)
        lblAxialcontactRatio.Text = Default1.objOptions.Language.mF_Axial_Contact_Ratio
        lblAxialcontactRatio.PropertyName = "mF_Axial_Contact_Ratio"
        lblAxialcontactRatio.Top = columnY + 3
        lblAxialcontactRatio.Left = leftColumnX - propertywidth

        ' These two boxes are declared with As New instead of assignment inference; both forms
        ' give a TextBoxKC here.
        Dim tmFp As New TextBoxKC
        colSpurExpSizingBending.Add(tmFp)
        With tmFp
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = leftColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingp)
            .PropertyName = "mF"
        End With

        Dim tmFg As New TextBoxKC
        colSpurExpSizingBending.Add(tmFg)
        With tmFg
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = rightColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingg)
            .PropertyName = "mF"
        End With

        columnY += columnSpacingY

        ' Stress correction factor row, read from Kf_StressCorrectionFactor.
        Dim lblKf = New LabelKC
        colSpurExpSizingBending.Add(lblKf)
        lblKf.Text = Default1.objOptions.Language.kF_Stress_Correction_Factor
        lblKf.PropertyName = "kF_Stress_Correction_Factor"
        lblKf.Top = columnY + 3
        lblKf.Left = leftColumnX - propertywidth

        Dim tkfP = New TextBoxKC
        colSpurExpSizingBending.Add(tkfP)
        With tkfP
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = leftColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingp)
            .PropertyName = "Kf_StressCorrectionFactor"
        End With

        Dim tkfG = New TextBoxKC
        colSpurExpSizingBending.Add(tkfG)
        With tkfG
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = rightColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingg)
            .PropertyName = "Kf_StressCorrectionFactor"
        End With

        columnY += columnSpacingY

        ' Tooth form factor row, read from Y_ToothFormFactor.
        Dim lblYtoothformfactor = New LabelKC
        colSpurExpSizingBending.Add(lblYtoothformfactor)
        lblYtoothformfactor.Text = Default1.objOptions.Language.Y_Tooth_Form_Factor
        lblYtoothformfactor.PropertyName = "Y_Tooth_Form_Factor"
        lblYtoothformfactor.Top = columnY + 3
        lblYtoothformfactor.Left = leftColumnX - propertywidth

        Dim tyP = New TextBoxKC
        colSpurExpSizingBending.Add(tyP)
        With tyP
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = leftColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingp)
            .PropertyName = "Y_ToothFormFactor"
        End With

        Dim tyG = New TextBoxKC
        colSpurExpSizingBending.Add(tyG)
        With tyG
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = rightColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingg)
            .PropertyName = "Y_ToothFormFactor"
        End With

        columnY += columnSpacingY

        ' Geometry factor row for bending strength; this caption alone sets FontSize 13, so it can
        ' render differently from the other captions.
        Dim lblJ = New LabelKC
        colSpurExpSizingBending.Add(lblJ)
        lblJ.Text = Default1.objOptions.Language.J_Geometry_Factor_for_Bending_Strength
        lblJ.PropertyName = "J_Geometry_Factor_for_Bending_Strength"
        lblJ.FontSize = 13
        lblJ.Top = columnY + 3
        lblJ.Left = leftColumnX - propertywidth

        Dim tJp = New TextBoxKC
        colSpurExpSizingBending.Add(tJp)
        With tJp
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = leftColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingp)
            .PropertyName = "J_GeometryFactorBending"
        End With

        Dim tJg = New TextBoxKC
        colSpurExpSizingBending.Add(tJg)
        With tJg
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = rightColumnX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSpurSizingg)
            .PropertyName = "J_GeometryFactorBending"
        End With

        ' Two increments again leave one blank row between the last result row and the checkboxes.
        columnY += columnSpacingY
        columnY += columnSpacingY

        ' The checkboxes are indented by half of propertywidth, 95 units left of the pinion
        ' column, and made two column widths wide so their longer text fits on one line at height
        ' 12.
        Dim chkUseMinToothThickness = New CheckBoxKC
        colSpurExpSizingBending.Add(chkUseMinToothThickness)
        chkUseMinToothThickness.Left = leftColumnX - (propertywidth / 2)
        chkUseMinToothThickness.Top = columnY
        chkUseMinToothThickness.Text = Default1.objOptions.Language.Use_minimum_tooth_thickness
        chkUseMinToothThickness.Width = defaultWidth * 2
        chkUseMinToothThickness.Height = 12
        ' Linked to both sizing objects under one property, so this option sets pinion and gear
        ' together; VisibleEnabledOnExpandedOnly limits it to the expanded view.
        With chkUseMinToothThickness
            .Components.Add(objSpurSizingp)
            .Components.Add(objSpurSizingg)
            .PropertyName = "UseMinimumToothThickness"
            .VisibleEnabledOnExpandedOnly = True
        End With

        columnY += columnSpacingY

        ' Unlike the first checkbox, this one and the next are linked to objAPSpurGear1 and
        ' objAPSpurGear2 rather than to the sizing objects, so they change settings on the gear
        ' pair objects.
        Dim chkUseSpurSizingAlternaltiveMethod = New CheckBoxKC
        colSpurExpSizingBending.Add(chkUseSpurSizingAlternaltiveMethod)
        chkUseSpurSizingAlternaltiveMethod.Left = leftColumnX - (propertywidth / 2)
        chkUseSpurSizingAlternaltiveMethod.Top = columnY
        chkUseSpurSizingAlternaltiveMethod.Text = Default1.objOptions.Language.Use_Alternalive_Sizing_Method
        chkUseSpurSizingAlternaltiveMethod.Width = defaultWidth * 2
        chkUseSpurSizingAlternaltiveMethod.Height = 12
        With chkUseSpurSizingAlternaltiveMethod
            .Components.Add(objAPSpurGear1)
            .Components.Add(objAPSpurGear2)
            .PropertyName = "AlternativeSpurSizingMethod"
            .VisibleEnabledOnExpandedOnly = True
        End With

        columnY += columnSpacingY

        ' Last control on the page; the cursor is not advanced after it, so columnY is left
        ' pointing at this checkbox row when the method returns.
        Dim chkHobTipAtMinR = New CheckBoxKC
        colSpurExpSizingBending.Add(chkHobTipAtMinR)
        chkHobTipAtMinR.Left = leftColumnX - (propertywidth / 2)
        chkHobTipAtMinR.Top = columnY
        chkHobTipAtMinR.Text = Default1.objOptions.Language.Use_cutter_tip_as_minimum_radius 'Modified ID#108 - Use cutter Tip as minimum radius
        chkHobTipAtMinR.Width = defaultWidth * 2
        chkHobTipAtMinR.Height = 12
        With chkHobTipAtMinR
            .Components.Add(objAPSpurGear1)
            .Components.Add(objAPSpurGear2)
            .PropertyName = "UseHobTipAsMinRadius"
            .VisibleEnabledOnExpandedOnly = True
        End With
    End Sub
End Module
