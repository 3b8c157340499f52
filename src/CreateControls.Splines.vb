' Builds every custom control of the spline form and stores them, in creation order, in the
' module-level collection colControlsSplines. It first runs the builders for the expansion panels,
' then empties the collection and lays out three regions: a left column of general inputs, a
' dimensions grid whose rows pair an internal box, a shared label and an external box, and a strip
' of vertical buttons along the form's right edge. Each position comes from a running vertical
' cursor, columnY, plus the module-level sizes defaultWidth, defaultHeight, columnSpacingX and
' columnSpacingY. Each text, combo and numeric box gets a PropertyName and one or both of
' objSplineINT and objSplineEXT in its Components. Labels get only a PropertyName, the narrow side
' buttons get a UniqueName and a spline object, and the edge buttons get objFormControls.
Partial Module CreateControls

#Region "Spline"
    ''' <summary>
    ''' Rebuilds the whole spline layout on every call. Locally declared controls are new instances
    ''' each time, while controls held in module-level fields are re-added and repositioned. These
    ''' are the fillet radius boxes, the tolerance and fit class labels and combos, and the four
    ''' edge buttons. The order of the Add calls fixes the order of the controls inside
    ''' colControlsSplines.
    ''' </summary>
    Public Sub CreateControlsSplines()

        'Expansions
        CreateControlsSplinesExpCAD()
        ' The expansion builders run before the clear below. Because of that order, the spline
        ' layout itself always starts from an empty colControlsSplines.
        CreateControlsSplinesExpAnnotate()
        CreateControlsSplinesExpGoNoGo()
        CreateControlsSplinesExpChart()
        CreateControlsSplinesExpInspect()
        CreateControlsSplinesExpOptions()
        CreateControlsSplinesExpDiameters()
        CreateControlsSplineEXTTipRadius()
        CreateControlsSplinesExpWidths()

        'Empty the current list of controls
        If Not colControlsSplines Is Nothing Then colControlsSplines.Clear()

        'Spline Form Control Layout    
        Dim middleColWidth As Int16 = 10
        ' Left-column geometry: labels and full-width combos start at internalColLeft - leftGap =
        ' 200 - 175 = 25, and value boxes start at 200. A full-width combo of defaultWidth + 175
        ' therefore ends at 200 + defaultWidth, the same right edge as a value box.
        Dim internalColLeft As Int16 = 200
        ' columnY is a module-level vertical cursor. Each row adds columnSpacingY and each section
        ' break adds another 5 pixels. It is set back to 45 when the dimensions grid starts, so
        ' both regions begin at the same height.
        columnY = 45
        Dim leftGap As Int16 = 175

        'Standard
        Dim lblStandard As New LabelKC
        ' Labels take their text from the current language object plus a colon. They carry a
        ' PropertyName but nothing in Components, so they are not attached to either spline
        ' object.
        colControlsSplines.Add(lblStandard)
        With lblStandard
            .Text = objOptions.Language.Spline_Standard.ToString & ":"
            .PropertyName = "Spline_Standard"
            .Top = columnY
            .Left = internalColLeft - leftGap
        End With
        ' In the top part of this column each label has its own row above a full-width combo, so
        ' the cursor moves between label and combo. From Units down, label and box share one row
        ' instead.
        columnY = columnY + columnSpacingY
        '=======================================================
        'Add the drop down list in its place.
        Dim cboStandard As New ComboBoxKC
        ' The first three combos share one shape: they start at 25 like the labels and are widened
        ' by leftGap to span the whole column.
        colControlsSplines.Add(cboStandard)
        With cboStandard
            .Left = internalColLeft - leftGap
            .Top = columnY
            .Width = defaultWidth + leftGap
            .Height = defaultHeight
            .Items.Clear()
            ' [Enum].GetValues returns the members in order of their underlying values. They are
            ' added as boxed enum values, not text, so the selected item is the enum member
            ' itself.
            For Each InternationalStandard As Object In [Enum].GetValues(GetType(SplineInherit.InternationalStandard))
                .Items.Add(InternationalStandard)
            Next
            ' Both spline objects are attached, so this one choice covers internal and external
            ' alike. Compare the manufacturing method combo, which only the external object
            ' receives.
            .Components.Add(objSplineEXT)
            .Components.Add(objSplineINT)
            .PropertyName = "Standard"
            .FontStyle = Drawing.FontStyle.Regular
        End With

        'add some extra white space between forms
        columnY = columnY + columnSpacingY
        ' Section break of one row plus 5 pixels. Starting from 45, the root and fit label lands
        ' at 45 + 2 × columnSpacingY + 5: one row for the standard label, one for its combo, then
        ' the extra gap.
        columnY = columnY + 5
        'Root and Fit
        Dim lblRootAndFit As New LabelKC
        colControlsSplines.Add(lblRootAndFit)
        With lblRootAndFit
            .Text = objOptions.Language.Root_and_Fit.ToString & ":"
            ' Here label and combo share the name Root_and_Fit. For the standard the label uses
            ' Spline_Standard while the combo uses Standard, so a rename has to be made in each
            ' place.
            .PropertyName = "Root_and_Fit"
            .Top = columnY
            .Left = internalColLeft - leftGap
        End With
        columnY = columnY + columnSpacingY

        Dim cboRootAndFit As New ComboBoxKC
        colControlsSplines.Add(cboRootAndFit)
        With cboRootAndFit

            .Left = internalColLeft - leftGap
            .Top = columnY
            .Width = defaultWidth + leftGap
            .Height = defaultHeight
            .Items.Clear()
            ' Root and fit choices come from an enum nested in SplineInherit, the same type that
            ' supplies the standard list. Both objects receive this combo.
            For Each RootAndFit As Object In [Enum].GetValues(GetType(SplineInherit.RootAndFit))
                .Items.Add(RootAndFit)
            Next
            .Components.Add(objSplineEXT)
            .Components.Add(objSplineINT)
            .PropertyName = "Root_and_Fit"
            .FontStyle = Drawing.FontStyle.Regular
        End With

        'add some extra white space between forms
        columnY = columnY + columnSpacingY
        columnY = columnY + 5
        '====================================================
        'MFG method
        Dim lblMFGMethod As New LabelKC
        colControlsSplines.Add(lblMFGMethod)
        With lblMFGMethod
            ' The caption marks the setting as DIN only, and the combo below is filled from the
            ' external spline's own enum and attached to objSplineEXT alone.
            .Text = objOptions.Language.Manufacturing_Method_DIN_only.ToString & ":"
            .PropertyName = "Manufacturing_Method_DIN_only"
            .Top = columnY
            .Left = internalColLeft - leftGap
        End With
        columnY = columnY + columnSpacingY

        Dim cboMFGMethod As New ComboBoxKC
        colControlsSplines.Add(cboMFGMethod)
        With cboMFGMethod

            .Left = internalColLeft - leftGap
            .Top = columnY
            .Width = defaultWidth + leftGap
            .Height = defaultHeight
            .Items.Clear()
            For Each MFGMethod As Object In [Enum].GetValues(GetType(SplineExternal.ManufacturingMethod))
                .Items.Add(MFGMethod)
            Next
            .Components.Add(objSplineEXT)
            ' PropertyName Manufacturing_Method_DIN differs from the label's
            ' Manufacturing_Method_DIN_only. The combo's name is the one the attached object is
            ' given.
            .PropertyName = "Manufacturing_Method_DIN"
            .FontStyle = Drawing.FontStyle.Regular
        End With

        'add some extra white space between forms
        columnY = columnY + columnSpacingY
        columnY = columnY + 5
        '========================================================
        'Units
        Dim lblUnits As New LabelKC
        colControlsSplines.Add(lblUnits)
        With lblUnits
            .Text = objOptions.Language.Units.ToString & ":"
            .PropertyName = "Units"
            ' The label is pushed 3 pixels below columnY so its text lines up with the text inside
            ' the box on the same row. The box itself sits exactly at columnY.
            .Top = columnY + 3
            .Left = internalColLeft - leftGap
        End With
        Dim cboUnits As New ComboBoxKC
        colControlsSplines.Add(cboUnits)
        With cboUnits

            ' Units and the rows below use the value-box geometry: left 200 and width
            ' defaultWidth, with the caption at 25 on the same row.
            .Left = internalColLeft
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Items.Clear()

            'add units
            For Each ciUnits As Object In [Enum].GetValues(GetType(ciUnits))
                .Items.Add(ciUnits)
            Next
            .Components.Add(objSplineEXT)
            .Components.Add(objSplineINT)
            .PropertyName = "Units"
            .FontStyle = Drawing.FontStyle.Regular
        End With

        'add some extra white space between forms
        columnY = columnY + columnSpacingY
        columnY = columnY + 5

        '===========================================================================
        'Diametral Pitch
        Dim lblDiametralPitchINT As New LabelKC
        ' The four pitch rows that follow (diametral, diametral stub, module and circular) are
        ' plain editable text boxes attached to both spline objects. Nothing in this method fills
        ' their text.
        colControlsSplines.Add(lblDiametralPitchINT)
        With lblDiametralPitchINT
            .Text = objOptions.Language.Diametral_Pitch.ToString & ":"
            .PropertyName = "Diametral_Pitch"
            .Left = internalColLeft - leftGap
            .Top = columnY + 3
        End With

        Dim txtDiametralPitchINT As New TextBoxKC
        colControlsSplines.Add(txtDiametralPitchINT)
        With txtDiametralPitchINT
            .Text = "" : .Top = columnY : .Left = internalColLeft : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .Components.Add(objSplineINT)
            .PropertyName = "Pitch_Diametral"
            ' Many controls share each TabIndex value: 1 for the text inputs and designations of
            ' the left column, 3 for the teeth count and the internal grid column, and 4 for the
            ' external column. The values group controls rather than order them one by one.
            .TabIndex = 1
        End With

        'add some extra white space between forms
        columnY = columnY + columnSpacingY
        '===========================================================================
        'Diametral Pitch stub
        Dim lblDiametralPitchStubINT As New LabelKC
        colControlsSplines.Add(lblDiametralPitchStubINT)
        With lblDiametralPitchStubINT
            .Text = objOptions.Language.Diametral_Pitch_Stub.ToString & ":"
            .PropertyName = "Diametral_Pitch_Stub"
            .Left = internalColLeft - leftGap
            .Top = columnY + 3
        End With

        Dim txtDiametralPitchStubINT As New TextBoxKC
        colControlsSplines.Add(txtDiametralPitchStubINT)
        With txtDiametralPitchStubINT
            .Text = "" : .Top = columnY : .Left = internalColLeft : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .Components.Add(objSplineINT)
            .PropertyName = "Pitch_Diametral_Stub"
            .TabIndex = 1

        End With

        ' Only one row of spacing separates the pitch rows, with no extra 5 pixels, so they read
        ' as one block.
        columnY = columnY + columnSpacingY
        '========================================================
        'Modular
        Dim lblModular As New LabelKC
        colControlsSplines.Add(lblModular)
        With lblModular
            ' The language member is Module_ with a trailing underscore, and the label's
            ' PropertyName matches it. The box below uses Modular instead.
            .Text = objOptions.Language.Module_.ToString & ":"
            .PropertyName = "Module_"
            .Left = internalColLeft - leftGap
            .Top = columnY + 3
        End With

        Dim txtModular As New TextBoxKC
        colControlsSplines.Add(txtModular)
        With txtModular
            .Text = "" : .Top = columnY : .Left = internalColLeft : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .Components.Add(objSplineINT)
            .PropertyName = "Modular"
            .TabIndex = 1
        End With

        columnY = columnY + columnSpacingY
        '=========================================================
        'Circular Pitch
        Dim lblCircularPitchINT As New LabelKC
        colControlsSplines.Add(lblCircularPitchINT)
        With lblCircularPitchINT
            .Text = objOptions.Language.Circular_Pitch.ToString & ":"
            .PropertyName = "Circular_Pitch"
            .Left = internalColLeft - leftGap
            .Top = columnY + 3
        End With

        Dim txtCircularPitchINT As New TextBoxKC
        colControlsSplines.Add(txtCircularPitchINT)
        With txtCircularPitchINT
            .Text = "" : .Top = columnY : .Left = internalColLeft : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .Components.Add(objSplineINT)
            .PropertyName = "Pitch_Circular"
            .TabIndex = 1


        End With

        columnY = columnY + columnSpacingY
        '========================================================================
        'Number of teeth
        Dim lblNumberOfTeethINT As New LabelKC
        colControlsSplines.Add(lblNumberOfTeethINT)
        With lblNumberOfTeethINT
            .Text = objOptions.Language.Number_of_Teeth.ToString & ":"
            .PropertyName = "Number_of_Teeth"
            .Left = internalColLeft - leftGap
            .Top = columnY + 3
        End With

        ' The tooth count uses the numeric up-down control instead of a text box. Its integer
        ' value is seeded with 20 before the spline objects are attached.
        Dim numNumberOfTeethINT As New NumericUpDownBoxKC
        colControlsSplines.Add(numNumberOfTeethINT)
        With numNumberOfTeethINT
            .intValue = 20 : .Left = internalColLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .Components.Add(objSplineINT)
            ' Note the lowercase t in Number_of_teeth, against Number_of_Teeth on the label. The
            ' two names must be kept apart when editing.
            .PropertyName = "Number_of_teeth"
            .TabIndex = 3
        End With

        columnY = columnY + columnSpacingY

        'Pitch diameter
        Dim lblPitchDiameterINT As New LabelKC
        colControlsSplines.Add(lblPitchDiameterINT)
        With lblPitchDiameterINT
            .Text = objOptions.Language.Pitch_Diameter.ToString & ":"
            .PropertyName = "Pitch_Diameter"
            .Left = internalColLeft - leftGap
            .Top = columnY + 3
        End With

        Dim txtPitchDiameterINT As New TextBoxKC
        colControlsSplines.Add(txtPitchDiameterINT)
        With txtPitchDiameterINT
            .Text = "" : .Top = columnY : .Left = internalColLeft : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .Components.Add(objSplineINT)
            ' The word order of the box name, Diameter_Pitch, is the reverse of the label's
            ' Pitch_Diameter. The same holds for Pressure_Angle only in that its two names match.
            .PropertyName = "Diameter_Pitch"
            .TabIndex = 1
        End With

        columnY = columnY + columnSpacingY
        'Diameter Nominal SAE
        Dim lblDiameterNominalSAEINT As New LabelKC
        colControlsSplines.Add(lblDiameterNominalSAEINT)
        With lblDiameterNominalSAEINT
            .Text = objOptions.Language.Diameter_Nominal_SAE.ToString & ":"
            .PropertyName = "Diameter_Nominal_SAE"
            .Left = internalColLeft - leftGap
            .Top = columnY + 3
        End With

        ' The nominal SAE diameter is an editable input attached to both objects, just like the
        ' pitch diameter above it.
        Dim txtDiameterNominalSAEINT As New TextBoxKC
        colControlsSplines.Add(txtDiameterNominalSAEINT)
        With txtDiameterNominalSAEINT
            .Text = "" : .Top = columnY : .Left = internalColLeft : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .Components.Add(objSplineINT)
            .PropertyName = "Diameter_Nominal_SAE"
            .TabIndex = 1
        End With

        columnY = columnY + columnSpacingY
        'pressure angle 
        Dim lblPressureAngleDegreesINT As New LabelKC
        colControlsSplines.Add(lblPressureAngleDegreesINT)
        With lblPressureAngleDegreesINT
            .Text = objOptions.Language.Pressure_Angle.ToString & ":"
            .PropertyName = "Pressure_Angle"
            .Left = internalColLeft - leftGap
            .Top = columnY + 3
        End With

        Dim txtPressureAngleDegreesINT As New TextBoxKC
        colControlsSplines.Add(txtPressureAngleDegreesINT)
        With txtPressureAngleDegreesINT
            .Text = "" : .Top = columnY : .Left = internalColLeft : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .Components.Add(objSplineINT)
            .PropertyName = "Pressure_Angle"
            .TabIndex = 1
        End With

        columnY = columnY + columnSpacingY
        'Designation INT
        Dim lblDesignationINT As New LabelKC
        ' The designation rows break the shared-row pattern. The label takes one row, the cursor
        ' advances, and the read-only box spans the full column from 25 to 200 + defaultWidth on
        ' the next row.
        colControlsSplines.Add(lblDesignationINT)
        With lblDesignationINT
            .Text = objOptions.Language.Internal_Designation.ToString & ":"
            .PropertyName = "Internal_Designation"
            .Left = internalColLeft - leftGap
            .Top = columnY + 3
        End With

        columnY = columnY + columnSpacingY
        Dim txtDesignationINT As New TextBoxKC
        colControlsSplines.Add(txtDesignationINT)
        With txtDesignationINT
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = internalColLeft - leftGap
            .Width = defaultWidth + leftGap
            .Height = defaultHeight
            ' Only objSplineINT is attached here, and only objSplineEXT to the external
            ' designation box. Both boxes use PropertyName Designation, so the attached object
            ' alone tells which designation each box shows.
            .Components.Add(objSplineINT)
            .PropertyName = "Designation"
            .TabIndex = 1
            ' Both designation boxes set FontSize 10 explicitly; no other text box in this method
            ' sets a size.
            .FontSize = 10
        End With

        columnY = columnY + columnSpacingY
        'Designation EXT
        Dim lblDesignationEXT As New LabelKC
        colControlsSplines.Add(lblDesignationEXT)
        With lblDesignationEXT
            .Text = objOptions.Language.External_Designation.ToString & ":"
            .PropertyName = "External_Designation"
            .Left = internalColLeft - leftGap
            .Top = columnY + 3
        End With

        ' Same two-row pattern as the internal designation: the label row, then the cursor
        ' advances before the read-only box.
        columnY = columnY + columnSpacingY
        Dim txtDesignationEXT As New TextBoxKC
        colControlsSplines.Add(txtDesignationEXT)
        With txtDesignationEXT
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = internalColLeft - leftGap
            .Width = defaultWidth + leftGap
            .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Designation"
            .TabIndex = 1
            .FontSize = 10
        End With
        columnY = columnY + columnSpacingY

        '=====================================================
        'Dimensions Spline:
        '=====================================================
        Dim dimensionsBoxLeft As Int16 = 450
        Dim externalColLeft As Int16 = dimensionsBoxLeft + columnSpacingX
        ' Start the grid back at the top, level with the standard label, so the two regions run
        ' side by side.
        columnY = 45
        ' From here leftGap is 120, not 175, and every grid caption sits at dimensionsBoxLeft -
        ' 120 = 330.
        leftGap = 120 'change this variable to leftGap because it represent space of labels on the left

        Dim lblDimensionsINT As New LabelKC
        colControlsSplines.Add(lblDimensionsINT)
        With lblDimensionsINT
            .Text = objOptions.Language.INTERNAL.ToString
            .PropertyName = "INTERNAL"
            ' The header sits at the middle of the internal box with centred text. VB's / operator
            ' always yields a Double, so with defaultWidth 100 the left is 450 + 50.0 = 500, and
            ' an odd width gives a half value that is converted when assigned.
            .Left = dimensionsBoxLeft + (defaultWidth / 2)
            .Text_Alignment = TextAlignment.Center
            .Top = columnY
            .FontSize = 14
        End With

        'EXT Dimension
        Dim lblDimensionsEXT As New LabelKC
        colControlsSplines.Add(lblDimensionsEXT)
        With lblDimensionsEXT
            .Text = objOptions.Language.EXTERNAL.ToString
            .PropertyName = "EXTERNAL"
            .Left = externalColLeft + (defaultWidth / 2)
            .Text_Alignment = TextAlignment.Center
            .Top = columnY
            .FontSize = 14
        End With

        columnY = columnY + columnSpacingY
        'face width
        Dim txtFaceWidthINT As New TextBoxKC
        colControlsSplines.Add(txtFaceWidthINT)
        With txtFaceWidthINT
            .Text = "" : .Left = dimensionsBoxLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Face_Width"
            ' Face width is one of the few editable boxes in the grid. Its internal and external
            ' boxes carry TabIndex 3 and 4 like the rest of their columns.
            .TabIndex = 3
        End With
        Dim lblFaceWidthEXT As New LabelKC
        colControlsSplines.Add(lblFaceWidthEXT)
        With lblFaceWidthEXT
            ' The shared caption reads Length, while both boxes carry PropertyName Face_Width.
            .Text = objOptions.Language.Length.ToString & ":"
            .PropertyName = "Length"
            .Top = columnY + 3
            .Left = dimensionsBoxLeft - leftGap
        End With
        Dim txtFaceWidthEXT As New TextBoxKC
        colControlsSplines.Add(txtFaceWidthEXT)
        With txtFaceWidthEXT
            .Text = "" : .Left = externalColLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Face_Width"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY
        'major diameter Maximum/Minimum INT
        Dim txtDiameterMajorMinimumINT As New TextBoxKC
        colControlsSplines.Add(txtDiameterMajorMinimumINT)
        With txtDiameterMajorMinimumINT
            .IsReadOnly = True
            .Text = "" : .Left = dimensionsBoxLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Diameter_Major_Minimum"
            .TabIndex = 3
        End With
        Dim lblDiameterMajorINT As New LabelKC
        colControlsSplines.Add(lblDiameterMajorINT)
        With lblDiameterMajorINT
            .Text = objOptions.Language.Major_Diameter.ToString & ":"
            .PropertyName = "Major_Diameter"
            .Top = columnY + 3
            .Left = dimensionsBoxLeft - leftGap
        End With
        Dim txtDiameterMajorMaximumINT As New TextBoxKC
        colControlsSplines.Add(txtDiameterMajorMaximumINT)
        With txtDiameterMajorMaximumINT
            .IsReadOnly = True
            .Text = "" : .Left = externalColLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Diameter_Major_Maximum"
            .TabIndex = 4
        End With
        ' This side button is 10 wide at 450 - 10 = 440, flush against the left edge of the
        ' internal box. It is attached to objSplineEXT, identified by UniqueName
        ' SplineEXTDiameterMajor, and shows Diameters on hover.
        Dim btnDiameterMajorEXT As New SideButtonKC
        colControlsSplines.Add(btnDiameterMajorEXT)
        With btnDiameterMajorEXT
            .Width = middleColWidth : .Left = dimensionsBoxLeft - .Width : .Top = columnY : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .UniqueName = "SplineEXTDiameterMajor"
            .ArrowInCenter = True : .MouseOverText = "Diameters"
        End With

        columnY = columnY + columnSpacingY
        '#############################################################
        'minor diameter Maximum/Minimum INT
        '#############################################################
        Dim txtDiameterMinorMinimumINT As New TextBoxKC
        colControlsSplines.Add(txtDiameterMinorMinimumINT)
        With txtDiameterMinorMinimumINT
            .IsReadOnly = True
            .Text = "" : .Left = dimensionsBoxLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Diameter_Minor_Minimum"
            .TabIndex = 3
        End With
        Dim lblDiameterMinorINT As New LabelKC
        colControlsSplines.Add(lblDiameterMinorINT)
        With lblDiameterMinorINT
            .Text = objOptions.Language.Minor_Diameter.ToString & ":"
            .PropertyName = "Minor_Diameter"
            .Top = columnY + 3
            .Left = dimensionsBoxLeft - leftGap
        End With
        Dim txtDiameterMinorMaximumINT As New TextBoxKC
        colControlsSplines.Add(txtDiameterMinorMaximumINT)
        With txtDiameterMinorMaximumINT
            .IsReadOnly = True
            .Text = "" : .Left = externalColLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Diameter_Minor_Maximum"
            .TabIndex = 4
        End With
        ' The minor diameter button repeats the major one's position and hover text. Only its
        ' UniqueName, SplineEXTDiameterMinor, tells the two apart.
        Dim btnDiameterMinorEXT As New SideButtonKC
        colControlsSplines.Add(btnDiameterMinorEXT)
        With btnDiameterMinorEXT
            .Width = middleColWidth : .Left = dimensionsBoxLeft - .Width : .Top = columnY : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .UniqueName = "SplineEXTDiameterMinor"
            .ArrowInCenter = True : .MouseOverText = "Diameters"
        End With
        '#############################################################

        columnY = columnY + columnSpacingY
        'DiameterReferenceINT
        Dim txtDiameterReferenceDININT As New TextBoxKC
        colControlsSplines.Add(txtDiameterReferenceDININT)
        With txtDiameterReferenceDININT
            .IsReadOnly = True
            .Text = "" : .Left = dimensionsBoxLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Diameter_Reference_DIN"
            .TabIndex = 3
        End With
        Dim lblDiameterReferenceDIN As New LabelKC
        colControlsSplines.Add(lblDiameterReferenceDIN)
        With lblDiameterReferenceDIN
            .Text = objOptions.Language.Diameter_Ref_DIN.ToString & ":"
            .PropertyName = "Diameter_Ref_DIN"
            .Top = columnY + 3
            .Left = dimensionsBoxLeft - leftGap
        End With
        Dim txtDiameterReferenceDINEXT As New TextBoxKC
        colControlsSplines.Add(txtDiameterReferenceDINEXT)
        With txtDiameterReferenceDINEXT
            .IsReadOnly = True
            .Text = "" : .Left = externalColLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Diameter_Reference_DIN"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY
        '=========================================================
        'Base Circle Diameter 
        Dim txtBaseDiameterINT As New TextBoxKC
        colControlsSplines.Add(txtBaseDiameterINT)
        With txtBaseDiameterINT
            .IsReadOnly = True
            .Text = "" : .Left = dimensionsBoxLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Diameter_Base"
            .TabIndex = 3
        End With
        Dim lblBaseDiameter As New LabelKC
        colControlsSplines.Add(lblBaseDiameter)
        With lblBaseDiameter
            .Text = objOptions.Language.Base_Diameter.ToString & ":"
            .PropertyName = "Base_Diameter"
            .Top = columnY + 3
            .Left = dimensionsBoxLeft - leftGap
        End With
        Dim txtBaseDiameterEXT As New TextBoxKC
        colControlsSplines.Add(txtBaseDiameterEXT)
        With txtBaseDiameterEXT
            .IsReadOnly = True
            .Text = "" : .Left = externalColLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Diameter_Base"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY
        'MinimumFormDiameter 
        Dim txtDiameterTIFINT As New TextBoxKC
        colControlsSplines.Add(txtDiameterTIFINT)
        With txtDiameterTIFINT
            .IsReadOnly = True
            .Text = "" : .Left = dimensionsBoxLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Diameter_True_Involute_Form"
            .TabIndex = 3
        End With
        Dim lblDiameterTIF As New LabelKC
        colControlsSplines.Add(lblDiameterTIF)
        With lblDiameterTIF
            .Text = objOptions.Language.Diameter_TIF.ToString & ":"
            .PropertyName = "Diameter_TIF"
            .Top = columnY + 3
            .Left = dimensionsBoxLeft - leftGap
        End With
        Dim txtDiameterTIFEXT As New TextBoxKC
        colControlsSplines.Add(txtDiameterTIFEXT)
        With txtDiameterTIFEXT
            .IsReadOnly = True
            .Text = "" : .Left = externalColLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Diameter_True_Involute_Form"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY
        ' Extra 5 pixels here split the diameter rows from the addendum and dedendum rows.
        columnY = columnY + 5
        '=========================================================
        'addendum
        Dim txtAddendumINT As New TextBoxKC
        colControlsSplines.Add(txtAddendumINT)
        With txtAddendumINT
            .IsReadOnly = True
            .Text = "" : .Left = dimensionsBoxLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Addendum"
            .TabIndex = 3
        End With
        ' The variable name mentions degrees, but the caption and PropertyName are both Addendum.
        Dim lblAddendumDegreesINT As New LabelKC
        colControlsSplines.Add(lblAddendumDegreesINT)
        With lblAddendumDegreesINT
            .Text = objOptions.Language.Addendum.ToString & ":"
            .PropertyName = "Addendum"
            .Top = columnY + 3
            .Left = dimensionsBoxLeft - leftGap
        End With
        Dim txtAddendumEXT As New TextBoxKC
        colControlsSplines.Add(txtAddendumEXT)
        With txtAddendumEXT
            .IsReadOnly = True
            .Text = "" : .Left = externalColLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Addendum"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY
        'Dedendum 
        Dim txtDedendumINT As New TextBoxKC
        colControlsSplines.Add(txtDedendumINT)
        With txtDedendumINT
            .IsReadOnly = True
            .Text = "" : .Left = dimensionsBoxLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Dedendum"
            .TabIndex = 3
        End With
        Dim lblDedendum As New LabelKC
        colControlsSplines.Add(lblDedendum)
        With lblDedendum
            .Text = objOptions.Language.Dedendum.ToString & ":"
            .PropertyName = "Dedendum"
            .Top = columnY + 3
            .Left = dimensionsBoxLeft - leftGap
        End With
        Dim txtDedendumEXT As New TextBoxKC
        colControlsSplines.Add(txtDedendumEXT)
        With txtDedendumEXT
            .IsReadOnly = True
            .Text = "" : .Left = externalColLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Dedendum"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY
        '==================================================================
        'Addendum Modification Coefficient
        Dim txtAddendumModificationCoefficientINT As New TextBoxKC
        colControlsSplines.Add(txtAddendumModificationCoefficientINT)
        With txtAddendumModificationCoefficientINT
            .IsReadOnly = True
            .Text = "" : .Left = dimensionsBoxLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Addendum_Modification_Coefficient"
            .TabIndex = 3
        End With
        Dim lblAddMODCOEF As New LabelKC
        colControlsSplines.Add(lblAddMODCOEF)
        With lblAddMODCOEF
            .Text = objOptions.Language.Add_Mod_Coef.ToString & ":"
            .PropertyName = "Add_Mod_Coef"
            .Top = columnY + 3
            .Left = dimensionsBoxLeft - leftGap
        End With
        Dim txtAddendumModificationCoefficientEXT As New TextBoxKC
        colControlsSplines.Add(txtAddendumModificationCoefficientEXT)
        With txtAddendumModificationCoefficientEXT
            .IsReadOnly = True
            .Text = "" : .Left = externalColLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Addendum_Modification_Coefficient"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY
        'Addendum Modification
        Dim txtAddendumModificationINT As New TextBoxKC
        colControlsSplines.Add(txtAddendumModificationINT)
        With txtAddendumModificationINT
            .IsReadOnly = True
            .Text = "" : .Left = dimensionsBoxLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Addendum_Modification"
            .TabIndex = 3
        End With
        Dim lblAddMod As New LabelKC
        colControlsSplines.Add(lblAddMod)
        With lblAddMod
            .Text = objOptions.Language.Addendum_Mod.ToString & ":"
            .PropertyName = "Addendum_Mod"
            .Top = columnY + 3
            .Left = dimensionsBoxLeft - leftGap
        End With
        Dim txtAddendumModificationEXT As New TextBoxKC
        colControlsSplines.Add(txtAddendumModificationEXT)
        With txtAddendumModificationEXT
            .IsReadOnly = True
            .Text = "" : .Left = externalColLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Addendum_Modification"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY
        ' Section break of one row plus 5 pixels before the fillet and thickness rows.
        columnY = columnY + 5
        '===============================================================
        'Fillet radius
        colControlsSplines.Add(txtFilletRadiusINT)
        With txtFilletRadiusINT
            .IsReadOnly = True
            .Text = "" : .Left = dimensionsBoxLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Fillet_Radius"
            .TabIndex = 3
        End With
        Dim lblFilletRadiusDegreesEXT As New LabelKC
        colControlsSplines.Add(lblFilletRadiusDegreesEXT)
        With lblFilletRadiusDegreesEXT
            .Text = objOptions.Language.Fillet_Radius.ToString & ":"
            .PropertyName = "Fillet_Radius"
            .Top = columnY + 3
            .Left = dimensionsBoxLeft - leftGap
        End With
        colControlsSplines.Add(txtFilletRadiusEXT)
        With txtFilletRadiusEXT
            .IsReadOnly = True
            .Text = "" : .Left = externalColLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Fillet_Radius"
            .TabIndex = 4
        End With

        ' The fillet row's side button uses UniqueName ToothTipRadiusEXT and the hover text Tooth
        ' Tip Radius. Its caption comes from Fillet_Radius, and it sits at 440 like the diameter
        ' buttons.
        Dim btnFilletRadiusEXT As New SideButtonKC
        colControlsSplines.Add(btnFilletRadiusEXT)
        With btnFilletRadiusEXT
            .Width = middleColWidth : .Left = dimensionsBoxLeft - .Width : .Top = columnY : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .UniqueName = "ToothTipRadiusEXT"
            .ArrowInCenter = True : .MouseOverText = "Tooth Tip Radius"
        End With

        columnY = columnY + columnSpacingY
        '=======================================================
        'Spacewidth
        Dim txtSpacewidthBasicINT As New TextBoxKC
        colControlsSplines.Add(txtSpacewidthBasicINT)
        With txtSpacewidthBasicINT
            .IsReadOnly = True
            .Text = "" : .Left = dimensionsBoxLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Space_Width_Basic"
            .TabIndex = 3
        End With
        Dim lblSpacewidth As New LabelKC
        colControlsSplines.Add(lblSpacewidth)
        With lblSpacewidth
            .Text = objOptions.Language.Space_Width.ToString & ":"
            .PropertyName = "Space_Width"
            .Top = columnY + 3
            .Left = dimensionsBoxLeft - leftGap
        End With
        Dim btnSpacewidthExp As New SideButtonKC
        colControlsSplines.Add(btnSpacewidthExp)
        With btnSpacewidthExp
            .Width = middleColWidth : .Left = dimensionsBoxLeft - .Width : .Top = columnY : .Height = defaultHeight
            .Components.Add(objSplineINT)
            .UniqueName = "SplineSpaceWidth"
            .ArrowInCenter = True : .MouseOverText = "Space Widths"

        End With

        columnY = columnY + columnSpacingY
        'toothThicknessEXT
        Dim lblToothThicknessEXT As New LabelKC
        colControlsSplines.Add(lblToothThicknessEXT)
        With lblToothThicknessEXT
            .Text = objOptions.Language.Tooth_Thickness.ToString & ":"
            .PropertyName = "Tooth_Thickness"
            .Top = columnY + 3
            .Left = dimensionsBoxLeft - leftGap
        End With
        Dim txtToothThicknessBasicEXT As New TextBoxKC
        colControlsSplines.Add(txtToothThicknessBasicEXT)
        With txtToothThicknessBasicEXT
            .IsReadOnly = True
            .Text = "" : .Left = externalColLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Tooth_Thickness_Basic"
            .TabIndex = 4
        End With
        Dim btnToothThicknessExp As New SideButtonKC
        colControlsSplines.Add(btnToothThicknessExp)
        With btnToothThicknessExp
            .Width = middleColWidth : .Left = externalColLeft - .Width : .Top = columnY : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .UniqueName = "SplineToothThickness"
            .ArrowInCenter = True : .MouseOverText = "Tooth Thickness"
        End With

        columnY = columnY + columnSpacingY
        'tolerance class
        colControlsSplines.Add(lblSplineToleranceClass)
        With lblSplineToleranceClass
            .Text = objOptions.Language.Tolerance_Class.ToString & ":"
            .PropertyName = "Tolerance_Class"
            .Top = columnY + 3
            .Left = dimensionsBoxLeft - leftGap
        End With

        colControlsSplines.Add(cboClassINT)
        With cboClassINT
            .Left = dimensionsBoxLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Items.Clear()

            ' The internal and external tolerance combos are filled from two separate enum types,
            ' so their lists can differ. Both use PropertyName Tolerance_Class and are told apart
            ' by the attached object.
            For Each ToleranceClass As Object In [Enum].GetValues(GetType(SplineInternal.enumTolerance_Class))
                .Items.Add(ToleranceClass)
            Next
            .Components.Add(objSplineINT)
            .PropertyName = "Tolerance_Class"
            .FontStyle = Drawing.FontStyle.Regular
        End With
        colControlsSplines.Add(cboClassEXT)
        With cboClassEXT
            .Left = externalColLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Items.Clear()

            For Each ToleranceClass As Object In [Enum].GetValues(GetType(SplineExternal.enumTolerance_Class))
                .Items.Add(ToleranceClass)
            Next
            .Components.Add(objSplineEXT)
            .PropertyName = "Tolerance_Class"
            .FontStyle = Drawing.FontStyle.Regular
        End With
        columnY = columnY + columnSpacingY
        'fit class

        colControlsSplines.Add(lblSplineFitClass)
        With lblSplineFitClass
            .Text = objOptions.Language.Fit_Class.ToString & ":"
            .PropertyName = "Fit_Class"
            .Top = columnY + 3
            .Left = dimensionsBoxLeft - leftGap
        End With

        colControlsSplines.Add(cboFitClassINT)
        With cboFitClassINT
            .Left = dimensionsBoxLeft
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Items.Clear()
            ' The internal fit list holds the single item H, added as a string rather than an enum
            ' value, unlike every other combo here.
            .Items.Add("H")
            .Components.Add(objSplineINT)
            .PropertyName = "Spline_INT_Fit_Class_ANSI"
            .FontStyle = Drawing.FontStyle.Regular
        End With
        colControlsSplines.Add(cboFitClassEXT)
        With cboFitClassEXT
            .Left = externalColLeft : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Items.Clear()
            For Each FitClass As Object In [Enum].GetValues(GetType(SplineExternal.enmSplineFitClass))
                .Items.Add(FitClass)
            Next
            .Components.Add(objSplineEXT)
            ' The external fit combo uses PropertyName intClassFitANSI, not the
            ' Spline_INT_Fit_Class_ANSI pattern of the internal one. A rename has to be made in
            ' each place.
            .PropertyName = "intClassFitANSI"
            .FontStyle = Drawing.FontStyle.Regular
        End With
        columnY = columnY + columnSpacingY
        'Blank Diameter
        Dim lblBlankDiameter As New LabelKC
        colControlsSplines.Add(lblBlankDiameter)
        With lblBlankDiameter
            .Text = objOptions.Language.Blank_OD.ToString & ":"
            .PropertyName = "Blank_OD"
            .Top = columnY + 3
            .Left = dimensionsBoxLeft - leftGap
        End With
        ' This editable box sits in the internal column at dimensionsBoxLeft and is attached to
        ' objSplineINT only. No external blank diameter box is created, and its TabIndex is 4 like
        ' the external column.
        Dim txtBlankDiameterEXT As New TextBoxKC
        colControlsSplines.Add(txtBlankDiameterEXT)
        With txtBlankDiameterEXT
            .IsReadOnly = False
            .Text = ""
            .Left = dimensionsBoxLeft
            .Top = columnY
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Blank_Diameter"
            .TabIndex = 4
        End With

        'SECTION TWO We are now on the 2nd column.

        Dim col2left As Int16 = dimensionsBoxLeft
        ' col2left and col3left equal dimensionsBoxLeft and externalColLeft, so the coefficient
        ' rows continue the same internal and external columns as the grid above.
        Dim col3left As Int16 = col2left + columnSpacingX 'external


        ' leftGap is set to the same 120 again, so coefficient captions sit at 330 like the grid
        ' captions.
        leftGap = 120 'change this variable to leftGap because it represent space of labels on the left
        ' One row plus 5 pixels moves the cursor past the blank diameter row and opens the
        ' coefficient block.
        columnY = columnY + (columnSpacingY + 5)
        ' The addendum, dedendum and fillet coefficient rows all show read-only values in both
        ' columns. Each row's caption shares its PropertyName with its boxes.
        Dim txtCoefficientAddendumINT As New TextBoxKC
        colControlsSplines.Add(txtCoefficientAddendumINT)
        With txtCoefficientAddendumINT
            .IsReadOnly = True
            .Text = "" : .Left = col2left : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Coefficient_Addendum"
            .TabIndex = 3
        End With
        Dim lblCoeAddendum As New LabelKC
        colControlsSplines.Add(lblCoeAddendum)
        With lblCoeAddendum
            .Text = objOptions.Language.Coefficient_Addendum.ToString & ":"
            .PropertyName = "Coefficient_Addendum"
            .Top = columnY + 3
            .Left = col2left - leftGap
        End With
        Dim txtCoefficientAddendumEXT As New TextBoxKC
        colControlsSplines.Add(txtCoefficientAddendumEXT)
        With txtCoefficientAddendumEXT
            .IsReadOnly = True
            .Text = "" : .Left = col3left : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Coefficient_Addendum"
            .TabIndex = 4
        End With


        columnY = columnY + columnSpacingY
        'Dedendum coefficient
        Dim txtCoefficientDedendumINT As New TextBoxKC
        colControlsSplines.Add(txtCoefficientDedendumINT)
        With txtCoefficientDedendumINT
            .IsReadOnly = True
            .Text = "" : .Left = col2left : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Coefficient_Dedendum"
            .TabIndex = 3
        End With
        Dim lblCoeDedendum As New LabelKC
        colControlsSplines.Add(lblCoeDedendum)
        With lblCoeDedendum
            .Text = objOptions.Language.Coefficient_Dedendum.ToString & ":"
            .PropertyName = "Coefficient_Dedendum"
            .Top = columnY + 3
            .Left = col2left - leftGap
        End With
        Dim txtCoefficientDedendumEXT As New TextBoxKC
        colControlsSplines.Add(txtCoefficientDedendumEXT)
        With txtCoefficientDedendumEXT
            .IsReadOnly = True
            .Text = "" : .Left = col3left : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Coefficient_Dedendum"
            .TabIndex = 4
        End With
        columnY = columnY + columnSpacingY
        'Fillet coefficient
        Dim txtCoefficientFilletINT As New TextBoxKC
        colControlsSplines.Add(txtCoefficientFilletINT)
        With txtCoefficientFilletINT
            .IsReadOnly = True
            .Text = "" : .Left = col2left : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Coefficient_Fillet"
            .TabIndex = 3
        End With
        Dim lblCoeFillet As New LabelKC
        colControlsSplines.Add(lblCoeFillet)
        With lblCoeFillet
            .Text = objOptions.Language.Coefficient_Fillet.ToString & ":"
            .PropertyName = "Coefficient_Fillet"
            .Top = columnY + 3
            .Left = col2left - leftGap
        End With
        Dim txtCoefficientFilletEXT As New TextBoxKC
        colControlsSplines.Add(txtCoefficientFilletEXT)
        With txtCoefficientFilletEXT
            .IsReadOnly = True
            .Text = "" : .Left = col3left : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Coefficient_Fillet"
            .TabIndex = 4
        End With

        columnY = columnY + columnSpacingY
        'Spline expansions  
        Dim butWidth As Int16 = 18 'button width
        Dim buttonHeight As Int16 = 70
        Dim pfcmoCAD As Int16 = 14 'pxlsFromColofModuleOptions
        ' Buttons stack down from top 24 in 70-pixel steps: CAD at 24, Inspect at 94, Chart at 164
        ' and Options at 234. Each one touches the next with no gap.
        Dim thisTop As Int16 = 24

        'Draw CAD button

        colControlsSplines.Add(btnCADspline)

        With btnCADspline
            .Left = Form1.Width - butWidth : .Top = thisTop : .Width = pfcmoCAD : .Height = buttonHeight
            ' CAD is the only edge button with fixed text rather than language text, and it has no
            ' PropertyName.
            .Text = "CAD"
            ' Edge buttons receive objFormControls instead of a spline object, unlike every other
            ' non-label control in this method.
            .Components.Add(objFormControls)
            .UniqueName = "SplineCAD"
            .FontStyle = Drawing.FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            ' Vertical string direction lets the caption run along the tall, 14-pixel-wide button.
            .Alignment = Drawing.StringFormatFlags.DirectionVertical
        End With

        thisTop = thisTop + buttonHeight

        colControlsSplines.Add(btnInspectSpline)
        With btnInspectSpline
            .Left = Form1.Width - butWidth
            .Top = thisTop
            .Width = pfcmoCAD
            .Height = buttonHeight
            ' The caption comes from the language object with a colon appended, the same way label
            ' text is built.
            .Text = objOptions.Language.Inspect.ToString & ":"
            .PropertyName = "Inspect"
            .Components.Add(objFormControls)
            .UniqueName = "SplineInspect"
            .FontStyle = Drawing.FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            .Alignment = Drawing.StringFormatFlags.DirectionVertical
        End With

        thisTop = thisTop + buttonHeight

        'Draw  Chart button
        colControlsSplines.Add(btnChartSpline)

        ' Chart follows the same pattern as Inspect: language caption, PropertyName and a
        ' UniqueName starting with Spline.
        With btnChartSpline
            .Left = Form1.Width - butWidth : .Top = thisTop : .Width = pfcmoCAD : .Height = buttonHeight
            .Text = objOptions.Language.Chart.ToString & ":"
            .PropertyName = "Chart"
            .Components.Add(objFormControls)
            .UniqueName = "SplineChart"
            .FontStyle = Drawing.FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            .Alignment = Drawing.StringFormatFlags.DirectionVertical
        End With

        thisTop = thisTop + buttonHeight

        'Draw Options button
        colControlsSplines.Add(btnOptionsSpline)

        ' Options is the last of the four edge buttons and occupies 234 to 304.
        With btnOptionsSpline
            .Left = Form1.Width - butWidth : .Top = thisTop : .Width = pfcmoCAD : .Height = buttonHeight
            .Text = objOptions.Language.Options.ToString & ":"
            .PropertyName = "Options"
            .Components.Add(objFormControls)
            .UniqueName = "SplineOptions"
            .FontStyle = Drawing.FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            .Alignment = Drawing.StringFormatFlags.DirectionVertical
        End With

        thisTop = thisTop + buttonHeight

        'should not draw GNG button.


    End Sub
#End Region
End Module
