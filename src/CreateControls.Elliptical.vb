' Builds, in code, the controls for an elliptical-gear screen as three collections.
' colControlsElliptical holds the main two-column form of labels and inputs, colEllipticalExpCAD
' holds the Create stack, and colEllipticalExpAnnotate holds the Annotate stack.
' CreateControlsElliptical calls the two stack builders first and then lays out its own rows, and
' the tab strip myEllipticalTabCAD is added to both stack collections. Inputs are given
' objEllipticalGear as a component and tagged with a PropertyName, while buttons are given
' objFormControls and a UniqueName. The module-level cursor columnY is shared by all three
' methods, and each one resets it before laying out rows, so the call order does not shift
' positions.
Partial Module CreateControls

    ''' <summary>
    ''' Lays out the main form. The left column at x 210 holds editable gear parameters and the
    ''' right column at x 500 holds read-only boxes. Rows step down from y 60, and each label sits
    ''' 160 px to the left of its input.
    ''' </summary>
    Public Sub CreateControlsElliptical()

        ' The stack builders run first. Each one resets columnY itself, so their layout does not
        ' affect the rows below, which restart at 60.
        CreateControlsEllipticalExpCAD()
        CreateControlsEllipticalExpAnnotate()

        ' Clearing lets a repeated call rebuild this collection from scratch instead of appending
        ' a second set of rows.
        If Not colControlsElliptical Is Nothing Then colControlsElliptical.Clear()
        Dim intColumn2 As Short = 210
        columnY = 60
        ' Labels start at 210 - 160 = 50 in the left column and at 500 - 160 = 340 in the right
        ' one, which leaves 160 px for the label text.
        Dim intLabelOffset As Short = 160

        'Major_Pitch_Radius
        Dim lblMajorPitchRadius As New LabelKC
        colControlsElliptical.Add(lblMajorPitchRadius)
        ' The label's PropertyName repeats the objOptions.Language member used for its text, but
        ' the input below is tagged "Major_Radius". The two strings differ in this row and in
        ' several rows below, so a rename has to be made on each side separately.
        lblMajorPitchRadius.Text = objOptions.Language.Major_Pitch_Radius.ToString & ":"
        lblMajorPitchRadius.PropertyName = "Major_Pitch_Radius"
        lblMajorPitchRadius.Left = intColumn2 - intLabelOffset
        ' The extra 3 px drops the label slightly below the top of the input on the same row.
        lblMajorPitchRadius.Top = columnY + 3
        Dim txtMajorPitchRadius As New TextBoxKC
        colControlsElliptical.Add(txtMajorPitchRadius)
        With txtMajorPitchRadius
            .IsReadOnly = False
            .Text = ""
            .Top = columnY : .Left = intColumn2 : .Width = defaultWidth : .Height = defaultHeight
            ' Like every input on this form, the box gets objEllipticalGear as a component and is
            ' identified by the PropertyName string set next.
            .Components.Add(objEllipticalGear)
            .PropertyName = "Major_Radius"
        End With
        ' Each row advances by columnSpacingY plus a 5 px gap. With a spacing of s, row n
        ' (counting from 0) starts at 60 + n*(s+5); for example, s = 20 puts the third row at 110.
        columnY += columnSpacingY
        columnY += 5

        'Minor_Pitch_Radius
        Dim lblMinorPitchRadius As New LabelKC
        colControlsElliptical.Add(lblMinorPitchRadius)
        lblMinorPitchRadius.Text = objOptions.Language.Minor_Pitch_Radius.ToString & ":"
        lblMinorPitchRadius.PropertyName = "Minor_Pitch_Radius"
        lblMinorPitchRadius.Left = intColumn2 - intLabelOffset
        lblMinorPitchRadius.Top = columnY + 3
        Dim txtMinorPitchRadius As New TextBoxKC
        colControlsElliptical.Add(txtMinorPitchRadius)
        With txtMinorPitchRadius
            .IsReadOnly = False
            .Text = ""
            .Top = columnY : .Left = intColumn2 : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objEllipticalGear)
            .PropertyName = "Minor_Radius"
        End With
        columnY += columnSpacingY
        columnY += 5

        'Number_of_Teeth
        Dim lblNumbersofTeeth As New LabelKC
        colControlsElliptical.Add(lblNumbersofTeeth)
        lblNumbersofTeeth.Text = objOptions.Language.Number_of_Teeth.ToString & ":"
        lblNumbersofTeeth.PropertyName = "Number_of_Teeth"
        lblNumbersofTeeth.Left = intColumn2 - intLabelOffset
        lblNumbersofTeeth.Top = columnY + 3
        ' Unlike the other inputs, nudNumberofTeeth is a module-level instance rather than a new
        ' one, so other code holding it sees this same control, and the assignments below
        ' overwrite whatever it held.
        colControlsElliptical.Add(nudNumberofTeeth)
        With nudNumberofTeeth
            .IsReadOnly = False
            ' With steps of 4 from a start of 30, the arrows move the tooth count through 26, 30,
            ' 34 and so on.
            .Increment = 4
            .intValue = 30
            .Left = intColumn2 : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objEllipticalGear)
            .PropertyName = "intNumberOfTeeth"
        End With
        columnY += columnSpacingY
        columnY += 5

        'Number_of_Lobes
        Dim lblNumberofLobes As New LabelKC
        colControlsElliptical.Add(lblNumberofLobes)
        lblNumberofLobes.Text = objOptions.Language.Number_of_Lobes.ToString & ":"
        lblNumberofLobes.PropertyName = "Number_of_Lobes"
        lblNumberofLobes.Left = intColumn2 - intLabelOffset
        lblNumberofLobes.Top = columnY + 3
        Dim nudNumberofLobes As New NumericUpDownBoxKC
        colControlsElliptical.Add(nudNumberofLobes)
        With nudNumberofLobes
            .IsReadOnly = False
            .Increment = 1
            ' The lobe count starts at 2 and the arrows change it by one.
            .intValue = 2
            .Left = intColumn2 : .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objEllipticalGear)
            .PropertyName = "intLobes"
        End With
        columnY += columnSpacingY
        columnY += 5

        'Thickness
        Dim lblThickness As New LabelKC
        colControlsElliptical.Add(lblThickness)
        lblThickness.Text = objOptions.Language.Thickness.ToString & ":"
        lblThickness.PropertyName = "Thickness"
        lblThickness.Left = intColumn2 - intLabelOffset
        lblThickness.Top = columnY + 3
        Dim txtThickness As New TextBoxKC
        colControlsElliptical.Add(txtThickness)
        With txtThickness
            .IsReadOnly = False
            .Text = ""
            .Top = columnY : .Left = intColumn2 : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objEllipticalGear)
            .PropertyName = "Thickness"
        End With
        columnY += columnSpacingY
        columnY += 5

        'Addendum
        Dim lblAddendum As New LabelKC
        colControlsElliptical.Add(lblAddendum)
        lblAddendum.Text = objOptions.Language.Coefficient_Addendum.ToString & ":"
        lblAddendum.PropertyName = "Coefficient_Addendum"
        lblAddendum.Left = intColumn2 - intLabelOffset
        lblAddendum.Top = columnY + 3
        Dim txtAddendum As New TextBoxKC
        colControlsElliptical.Add(txtAddendum)
        With txtAddendum
            .IsReadOnly = False
            .Text = ""
            .Top = columnY : .Left = intColumn2 : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objEllipticalGear)
            .PropertyName = "Coefficient_Addendum"
        End With
        columnY += columnSpacingY
        columnY += 5

        'Clearance
        Dim lblClearance As New LabelKC
        colControlsElliptical.Add(lblClearance)
        lblClearance.Text = objOptions.Language.Coefficient_Clearance.ToString & ":"
        lblClearance.PropertyName = "Coefficient_Clearance"
        lblClearance.Left = intColumn2 - intLabelOffset
        lblClearance.Top = columnY + 3
        Dim txtClearance As New TextBoxKC
        colControlsElliptical.Add(txtClearance)
        With txtClearance
            .IsReadOnly = False
            .Text = ""
            .Top = columnY : .Left = intColumn2 : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objEllipticalGear)
            .PropertyName = "Coefficient_Clearance"
        End With
        columnY += columnSpacingY
        columnY += 5

        'Backlash
        Dim lblBacklash As New LabelKC
        colControlsElliptical.Add(lblBacklash)
        lblBacklash.Text = objOptions.Language.Backlash.ToString & ":"
        lblBacklash.PropertyName = "Backlash"
        lblBacklash.Left = intColumn2 - intLabelOffset
        lblBacklash.Top = columnY + 3
        Dim txtBacklash As New TextBoxKC
        colControlsElliptical.Add(txtBacklash)
        With txtBacklash
            .IsReadOnly = False
            .Text = ""
            .Top = columnY : .Left = intColumn2 : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objEllipticalGear)
            .PropertyName = "Backlash"
        End With
        columnY += columnSpacingY
        columnY += 5

        'Pressure_Angle
        Dim lblPressureAngle As New LabelKC
        colControlsElliptical.Add(lblPressureAngle)
        lblPressureAngle.Text = objOptions.Language.Pressure_Angle.ToString & ":"
        lblPressureAngle.PropertyName = "Pressure_Angle"
        lblPressureAngle.Left = intColumn2 - intLabelOffset
        lblPressureAngle.Top = columnY + 3
        Dim txtPressureAngle As New TextBoxKC
        colControlsElliptical.Add(txtPressureAngle)
        With txtPressureAngle
            .IsReadOnly = False
            .Text = ""
            .Top = columnY : .Left = intColumn2 : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objEllipticalGear)
            .PropertyName = "Pressure_Angle"
        End With
        columnY += columnSpacingY
        columnY += 5

        'Bore Diameter
        Dim lblBoreDiameter As New LabelKC
        colControlsElliptical.Add(lblBoreDiameter)
        lblBoreDiameter.Text = objOptions.Language.Bore_Diameter.ToString & ":"
        lblBoreDiameter.PropertyName = "Bore_Diameter"
        lblBoreDiameter.Left = intColumn2 - intLabelOffset
        lblBoreDiameter.Top = columnY + 3
        Dim txtBoreDiameter As New TextBoxKC
        colControlsElliptical.Add(txtBoreDiameter)
        With txtBoreDiameter
            .IsReadOnly = False
            .Text = ""
            .Top = columnY : .Left = intColumn2 : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objEllipticalGear)
            ' The bore input is tagged "Bore", which is not the label's key "Bore_Diameter".
            .PropertyName = "Bore"
        End With
        columnY += columnSpacingY
        columnY += 5

        'Units
        Dim lblUnits As New LabelKC
        colControlsElliptical.Add(lblUnits)
        lblUnits.Text = objOptions.Language.Units.ToString & ":"
        lblUnits.PropertyName = "Units"
        lblUnits.Top = columnY + 3
        lblUnits.Left = intColumn2 - intLabelOffset
        Dim cboUnits As New ComboBoxKC
        colControlsElliptical.Add(cboUnits)
        With cboUnits
            .Left = intColumn2
            .Top = columnY : .Width = defaultWidth : .Height = defaultHeight
            .Items.Clear()
            ' The combo is filled with the ciUnits enum values themselves, not with strings, in
            ' order of their underlying values. A member added to ciUnits therefore appears here
            ' as a new choice without any other change.
            For Each enum1 As Object In [Enum].GetValues(GetType(ciUnits))
                .Items.Add(enum1)
            Next
            .Components.Add(objEllipticalGear)
            .PropertyName = "Units"
            .FontStyle = FontStyle.Regular
        End With

        ' The second column moves x to 500 and resets columnY to 60, so each right-hand row lines
        ' up with the left-hand row of the same index. The Units row does not advance columnY,
        ' which makes no difference because of this reset.
        intColumn2 = 500
        columnY = 60

        'Diametral Pitch
        Dim lblDiametralPitch As New LabelKC
        colControlsElliptical.Add(lblDiametralPitch)
        lblDiametralPitch.Text = objOptions.Language.Diametral_Pitch.ToString & ":"
        lblDiametralPitch.PropertyName = "Diametral_Pitch"
        lblDiametralPitch.Left = intColumn2 - intLabelOffset
        lblDiametralPitch.Top = columnY + 3
        Dim txtDiametralPitch As New TextBoxKC
        colControlsElliptical.Add(txtDiametralPitch)
        With txtDiametralPitch
            ' Every box in this column is read-only, unlike the editable boxes in the left column.
            .IsReadOnly = True
            .Text = ""
            .Top = columnY : .Left = intColumn2 : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objEllipticalGear)
            ' The input is tagged "Pitch_Diametral", while its label uses the key
            ' "Diametral_Pitch".
            .PropertyName = "Pitch_Diametral"
        End With
        columnY += columnSpacingY
        columnY += 5

        'Module
        Dim lblModule As New LabelKC
        colControlsElliptical.Add(lblModule)
        lblModule.Text = objOptions.Language.Module_.ToString & ":"
        lblModule.PropertyName = "Module_"
        lblModule.Left = intColumn2 - intLabelOffset
        lblModule.Top = columnY + 3
        Dim txtModule As New TextBoxKC
        colControlsElliptical.Add(txtModule)
        With txtModule
            .IsReadOnly = True
            .Text = ""
            .Top = columnY : .Left = intColumn2 : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objEllipticalGear)
            .PropertyName = "Module_"
        End With
        columnY += columnSpacingY
        columnY += 5

        'Circular Pitch
        Dim lblCircularPitch As New LabelKC
        colControlsElliptical.Add(lblCircularPitch)
        lblCircularPitch.Text = objOptions.Language.Circular_Pitch.ToString & ":"
        lblCircularPitch.PropertyName = "Circular_Pitch"
        lblCircularPitch.Left = intColumn2 - intLabelOffset
        lblCircularPitch.Top = columnY + 3
        Dim txtCircularPitch As New TextBoxKC
        colControlsElliptical.Add(txtCircularPitch)
        With txtCircularPitch
            .IsReadOnly = True
            .Text = ""
            .Top = columnY : .Left = intColumn2 : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objEllipticalGear)
            .PropertyName = "Pitch_Circular"
        End With
        columnY += columnSpacingY
        columnY += 5

        'Pitch_Curve_Length
        Dim lblPitch_Curve_Length As New LabelKC
        colControlsElliptical.Add(lblPitch_Curve_Length)
        lblPitch_Curve_Length.Text = objOptions.Language.Pitch_Curve_Length.ToString & ":"
        lblPitch_Curve_Length.PropertyName = "Pitch_Curve_Length"
        lblPitch_Curve_Length.Left = intColumn2 - intLabelOffset
        lblPitch_Curve_Length.Top = columnY + 3
        Dim txtPitch_Curve_Length As New TextBoxKC
        colControlsElliptical.Add(txtPitch_Curve_Length)
        With txtPitch_Curve_Length
            .IsReadOnly = True
            .Text = ""
            .Top = columnY : .Left = intColumn2 : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objEllipticalGear)
            ' The tag "Pitch_Length_of_Curve" also differs from the label key
            ' "Pitch_Curve_Length".
            .PropertyName = "Pitch_Length_of_Curve"
        End With
        columnY += columnSpacingY
        columnY += 5

        'Major_Outside_Radius
        Dim lblMajor_Outside_Radius As New LabelKC
        colControlsElliptical.Add(lblMajor_Outside_Radius)
        lblMajor_Outside_Radius.Text = objOptions.Language.Major_Outside_Radius.ToString & ":"
        lblMajor_Outside_Radius.PropertyName = "Major_Outside_Radius"
        lblMajor_Outside_Radius.Left = intColumn2 - intLabelOffset
        lblMajor_Outside_Radius.Top = columnY + 3
        Dim txtMajor_Outside_Radius As New TextBoxKC
        colControlsElliptical.Add(txtMajor_Outside_Radius)
        With txtMajor_Outside_Radius
            .IsReadOnly = True
            .Text = ""
            .Top = columnY : .Left = intColumn2 : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objEllipticalGear)
            .PropertyName = "Major_Outside_Radius"
        End With
        columnY += columnSpacingY
        columnY += 5

        'Minor_Outside_Radius
        Dim lblMinor_Outside_Radius As New LabelKC
        colControlsElliptical.Add(lblMinor_Outside_Radius)
        lblMinor_Outside_Radius.Text = objOptions.Language.Minor_Outside_Radius.ToString & ":"
        lblMinor_Outside_Radius.PropertyName = "Minor_Outside_Radius"
        lblMinor_Outside_Radius.Left = intColumn2 - intLabelOffset
        lblMinor_Outside_Radius.Top = columnY + 3
        Dim txtMinor_Outside_Radius As New TextBoxKC
        colControlsElliptical.Add(txtMinor_Outside_Radius)
        With txtMinor_Outside_Radius
            .IsReadOnly = True
            .Text = ""
            .Top = columnY : .Left = intColumn2 : .Width = defaultWidth : .Height = defaultHeight
            .Components.Add(objEllipticalGear)
            .PropertyName = "Minor_Outside_Radius"
        End With
        columnY += columnSpacingY
        columnY += 5

        'CAD
        Dim cadWidth As Short = 18
        Dim cadHeight As Short = 70
        Dim cadSpacingY As Short = 14
        Dim cadSpacingX As Short = 24
        colControlsElliptical.Add(btnCADelliptical)
        With btnCADelliptical
            ' The position comes from Form1's width when this line runs; a width of 800, for
            ' example, puts the left edge at 782.
            .Left = Form1.Width - cadWidth
            .Top = cadSpacingX
            .Width = cadSpacingY
            .Height = cadHeight
            .Text = "CAD"
            ' The button is registered with objFormControls rather than objEllipticalGear. Its
            ' UniqueName "EllipticalCAD" is the same name that CreateControlsEllipticalExpCAD
            ' gives myEllipticalTabCAD.
            .Components.Add(objFormControls)
            .UniqueName = "EllipticalCAD"
            .FontStyle = FontStyle.Regular
            .VisibleEnabledOnRetractedOnly = False
            ' Vertical direction draws "CAD" top to bottom so that it fits the 14 px width.
            .Alignment = StringFormatFlags.DirectionVertical
            cadSpacingX += cadHeight
        End With

    End Sub

    ''' <summary>
    ''' Builds the Annotate stack from the tab strip, a property grid and four buttons in a column
    ''' between the grid and intFormWidthStandard(2). Each button is registered with objFormControls
    ''' and uses one string for both its PropertyName and its UniqueName.
    ''' </summary>
    Public Sub CreateControlsEllipticalExpAnnotate()
        'Create controls for the annotation stack

        colEllipticalExpAnnotate.Add(myEllipticalTabCAD)

        'CAD Property Grid
        Dim pgrid = New PropertyGridKC
        ' The grid starts at intFormWidthStandard(1), the same left edge as the tab strip.
        colEllipticalExpAnnotate.Add(pgrid)
        With pgrid
            .Left = intFormWidthStandard(1)
            .Width = 225 '.Width used by components inside suspended CAD Stack
            .Top = 50
            ' Height is computed from .Top, so Top must be set first. With Top at 50 this gives
            ' 500 - 50 - 10 = 440, so the grid ends at y 490.
            .Height = 500 - .Top - 10
        End With

        Dim intColumn1Left As Short = intFormWidthStandard(1)
        ' The first button sits three spacings below y 90, and each following button is three
        ' spacings lower. With s = 20 the buttons land at 150, 210, 270 and 330, and their 36 px
        ' height fits the gap whenever s is at least 12.
        columnY = 90
        columnY += columnSpacingY : columnY += columnSpacingY : columnY += columnSpacingY
        intColumn1Left = intFormWidthStandard(1)
        intColumn1Left += pgrid.Width
        ' Takes the midpoint between the grid's right edge and intFormWidthStandard(2), then
        ' subtracts 55. For example, 600 and 1000 give (825 + 1000) / 2 = 912.5, which is stored
        ' in the Short as 912 (half rounds to even), and 912 - 55 = 857. The 90 px button then
        ' spans 857 to 947, with its centre 10 px left of the midpoint.
        intColumn1Left = (intColumn1Left + intFormWidthStandard(2)) / 2
        intColumn1Left = intColumn1Left - 35 - 20

        'Load Default
        Dim btnLoadDefaultAnno As New ButtonTxtKC
        colEllipticalExpAnnotate.Add(btnLoadDefaultAnno)
        With btnLoadDefaultAnno
            .Text1 = "Load Default"
            .Text2 = "Annotation"
            .Width = 90 : .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnEllipticalLoadDefaultAnno"
            .UniqueName = "btnEllipticalLoadDefaultAnno"
            .Left = intColumn1Left : .Top = columnY
        End With

        columnY += columnSpacingY : columnY += columnSpacingY : columnY += columnSpacingY

        'Save as Default
        Dim btnSaveasDefault As New ButtonTxtKC
        colEllipticalExpAnnotate.Add(btnSaveasDefault)
        With btnSaveasDefault
            .Text1 = "Save as"
            .Text2 = "Default"
            .Width = 90 : .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnEllipticalSaveasDefault"
            .UniqueName = "btnEllipticalSaveasDefault"
            .Left = intColumn1Left : .Top = columnY
        End With

        columnY += columnSpacingY : columnY += columnSpacingY : columnY += columnSpacingY

        'Insert as Table
        Dim btnInsertasTable As New ButtonTxtKC
        colEllipticalExpAnnotate.Add(btnInsertasTable)
        With btnInsertasTable
            .Text1 = "Insert as"
            .Text2 = "Table"
            .Width = 90 : .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnEllipticalInsertasTable"
            .UniqueName = "btnEllipticalInsertasTable"
            .Left = intColumn1Left : .Top = columnY
        End With

        columnY += columnSpacingY : columnY += columnSpacingY : columnY += columnSpacingY

        'Insert as Text
        Dim btnInsertasText As New ButtonTxtKC
        colEllipticalExpAnnotate.Add(btnInsertasText)
        With btnInsertasText
            .Text1 = "Insert as"
            .Text2 = "Text"
            .Width = 90 : .Height = 36
            .Components.Add(objFormControls)
            .PropertyName = "btnEllipticalInsertasText"
            .UniqueName = "btnEllipticalInsertasText"
            .Left = intColumn1Left : .Top = columnY
        End With


    End Sub

    ''' <summary>
    ''' Builds the Create stack: the two-tab strip that is also added to the Annotate collection,
    ''' then a label and combo for the creation mode, then the create button. The tab strip, the
    ''' combo and the button are module-level instances rather than new ones.
    ''' </summary>
    Public Sub CreateControlsEllipticalExpCAD()

        colEllipticalExpCAD.Add(myEllipticalTabCAD)

        'Tabs
        With myEllipticalTabCAD
            Dim tab1 = New TabKC
            ' Tab captions come from the language table, while PropertyName keeps the fixed keys
            ' "Create" and "Annotate" whatever language is chosen.
            tab1.Name = objOptions.Language.Create
            tab1.PropertyName = "Create"
            .colTabs.Add(tab1)
            Dim tab2 = New TabKC
            tab2.Name = objOptions.Language.Annotate
            tab2.PropertyName = "Annotate"
            .colTabs.Add(tab2)
            .UniqueName = "EllipticalCAD"
            .Top = 26
            .Height = 20
            .Left = intFormWidthStandard(1)
            ' The strip spans from intFormWidthStandard(1) to 10 px short of
            ' intFormWidthStandard(2); for example, 600 and 1000 give a width of 390.
            .Width = intFormWidthStandard(2) - intFormWidthStandard(1) - 10
            .TextCentered = True
        End With

        Dim intColumn1 As Short = intFormWidthStandard(1)
        ' columnY restarts at 90 for this stack, which is also where the Annotate stack starts.
        columnY = 90


        'Create CAD
        Dim lblCreateInCAD As New LabelKC
        colEllipticalExpCAD.Add(lblCreateInCAD)
        With lblCreateInCAD
            .Text = objOptions.Language.Create_in_CAD.ToString & ":"

            .PropertyName = "Create_in_CAD"
            .Top = columnY
            .Left = intColumn1
        End With
        columnY += columnSpacingY

        colEllipticalExpCAD.Add(cboEllipticalCreateInCAD)
        With cboEllipticalCreateInCAD
            .Left = intColumn1
            .Top = columnY
            ' The combo is 2.2 times the standard width; with a defaultWidth of 100 it is 220
            ' wide.
            .Width = defaultWidth * 2.2
            .Height = defaultHeight
            .Items.Clear()
            ' The items are the EllipticalCreation enum values in order of their underlying
            ' values.
            For Each enum1 As Object In [Enum].GetValues(GetType(EllipticalCreation))
                .Items.Add(enum1)
            Next
            ' Preselects the second item (index 1), so EllipticalCreation must have at least two
            ' members for Items(1) to exist.
            .Text = .Items(1).ToString
            .Components.Add(objEllipticalGear)
            .PropertyName = "Create_in_CAD"
        End With
        columnY += columnSpacingY
        ' The extra 50 px below the combo leaves a gap before the create button.
        columnY += 50

        colEllipticalExpCAD.Add(btnEllipticalCreateInCAD)
        With btnEllipticalCreateInCAD
            .UniqueName = "btnEllipticalCreateInCAD"
            ' Image 0 is shown normally and image 6 when the button is disabled. Both indexes
            ' refer to Form1.ImageList1, so reordering that list changes what this button shows.
            .Image = Form1.ImageList1.Images(0) : .ImageDisabled = Form1.ImageList1.Images(6)
            ' The button sits 70 px in from the column's left edge and measures 37 by 27.
            .Left = intColumn1 + 70 : .Top = columnY
            .Width = 37 : .Height = 27
        End With

    End Sub

End Module
