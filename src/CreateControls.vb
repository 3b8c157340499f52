' Builds and lays out the custom controls for the app's screens, filling one collection per screen
' that is cleared first, so that rebuilding replaces entries instead of piling them up. av records
' Form1's width, then calls the screen builders in a fixed order, with the options screen last.
' The options layout stacks rows down three columns by moving the module-level cursor columnY with
' the spacing fields, and resets it to 60 at the top of each column. Some controls are shared
' module-level objects, and myToolBars belongs to both graphics-screen collections at once.
Imports Gear_Training.Constants
Imports GearTrax.Constants


Partial Module CreateControls

    ''' <summary>
    ''' A compile-time constant, unlike the spacing values below, which are ordinary fields that can
    ''' be reassigned at run time.
    ''' </summary>
    Const LabelLeft As Short = 150
    ''' <summary>
    ''' CreateControlsOptions neither reads nor changes this. It places its columns through its own
    ''' intCol locals.
    ''' </summary>
    Private columnX As Short = 200
    ''' <summary>
    ''' Row cursor for the layout. CreateControlsOptions sets it to 60 on entry and again for each
    ''' new column, so its earlier value does not matter there. It is left at 333 when that routine
    ''' ends.
    ''' </summary>
    Private columnY As Short = 100
    Dim columnSpacingX As Short = 85 'spacing between columns
    ''' <summary>
    ''' Labels sit 3 below the cursor, and each label or control advances the cursor by this amount.
    ''' When a column starts at 60, the first label is at 63 and its combo at 81.
    ''' </summary>
    Dim columnSpacingY As Short = 21 'spacing between rows
    Dim columnSpacingLabel As Short = 15 'spacing for labels
    ''' <summary>
    ''' Equals the row step, so a combo fills its 21-pixel row exactly. The template path boxes use
    ''' 1.5 times this, which is 31.5.
    ''' </summary>
    Dim defaultHeight As Short = 21
    ''' <summary>
    ''' Doubled to 160 for almost every options control. With the 230-pixel step between options
    ''' columns, that leaves a 70-pixel gap.
    ''' </summary>
    Dim defaultWidth As Short = 80
    ''' <summary>
    ''' This is read once, when av builds the controls (the module is first used while Form1 is
    ''' still being made). Later changes to Form1's size do not update it.
    ''' </summary>
    Dim intNormalFormWidth As Short

    ''' <summary>
    ''' The width is captured before any builder runs, so the builders that follow can rely on it.
    ''' CreateControlsOptions runs last and reassigns columnY several times.
    ''' </summary>
    Public Sub av()
        intNormalFormWidth = Form1.Width

        CreateControlsFormFrame()
        CreateControlsGraphicsScreenNonTethered()
        CreateControlsGraphicsScreenTopless()
        CreateControlsSpur()
        CreateControlsBevel()
        CreateControlsSprockets()
        CreateControlsGearBelt()
        CreateControlsBeltPulleys()
        CreateControlsWormGearSet()
        CreateControlsSplines()
        CreateControlsCycloidal()
        CreateControlsElliptical()
        CreateControlsOptions()

    End Sub

    ''' <summary>
    ''' Fills colControlsGraphicsScreen with the frame, title, maximize and minimize buttons, and
    ''' toolbar. Positions depend on the current widths of Form1 and frmGearTrax, so calling this
    ''' again after a resize recomputes them.
    ''' </summary>
    Public Sub CreateControlsGraphicsScreenNonTethered()

        ' Emptying the collection first means a second call does not add each control twice.
        colControlsGraphicsScreen.Clear()
        colControlsGraphicsScreen.Add(FormFrameGraphicsScreen)
        With FormFrameGraphicsScreen
            .Left = Form1.Width - 22
            .Top = 0
            .Width = 16
            .Height = 16
            ' These later assignments replace the 16 by 16 set just above, so the frame ends up
            ' the size of frmGearTrax.
            .Width = frmGearTrax.Width
            .Height = frmGearTrax.Height
        End With

        colControlsGraphicsScreen.Add(lblFormTitleGraphicsScreen)
        With lblFormTitleGraphicsScreen
            ' Width / 2 is a floating division converted on assignment. For an 800-wide form, the
            ' centred title's anchor lands at 400.
            .Left = Form1.Width / 2
            .Top = 4
            .FontSize = 14
            .Text_Alignment = TextAlignment.Center
            .PropertyName = "lblFormTitleGraphicsScreen"
        End With
        colControlsGraphicsScreen.Add(btnMaxGraphicsScreen)
        With btnMaxGraphicsScreen
            ' Measured from frmGearTrax's width, while the minimize button below measures from
            ' Form1's. With both 800 wide, they sit at 760 and 720.
            .Left = frmGearTrax.Width - 40
            .Top = 4
            .Width = 16
            .Height = 16
            .Visible = True
            .ForGraphicsScreen = True
            .MouseOverText = "Maximize"
        End With
        colControlsGraphicsScreen.Add(btnMinGraphicsScreen)
        With btnMinGraphicsScreen
            .Left = Form1.Width - 80
            .Top = 4
            .Width = 16
            .Height = 16
            .Visible = True
            .ForGraphicsScreen = True
            .MouseOverText = "Minimize"
        End With
        ' The same toolbar object is also added to the topless collection. Both builders give it
        ' identical geometry, so it ends up the same whichever runs last.
        colControlsGraphicsScreen.Add(myToolBars)
        With myToolBars
            .Left = 5
            .Top = 5
            .Width = 640
            .Height = 24
            .PropertyName = "myToolBars"
        End With
    End Sub

    ''' <summary>
    ''' A reduced variant holding only the frame and toolbar, with no title or window buttons. The
    ''' frame's Top here is 4 rather than 0.
    ''' </summary>
    Public Sub CreateControlsGraphicsScreenTopless()
        colControlsGraphicsScreenTopless.Clear()
        colControlsGraphicsScreenTopless.Add(FormFrameGraphicsScreenTopless)
        With FormFrameGraphicsScreenTopless
            .Left = Form1.Width - 22
            .Top = 4
            .Width = 16
            .Height = 16
            .Width = frmGearTrax.Width
            .Height = frmGearTrax.Height
        End With

        colControlsGraphicsScreenTopless.Add(myToolBars)
        With myToolBars
            .Left = 5
            .Top = 5
            .Width = 640
            .Height = 24
            .PropertyName = "myToolBars"
        End With
    End Sub

    ''' <summary>
    ''' Builds the options screen in three columns at x = 70, 300 and 530. Each setting gets a label
    ''' above its control, with both stepping columnY. Module-level combos and checkboxes are
    ''' reused, while most labels and buttons are created new on every call.
    ''' </summary>
    Public Sub CreateControlsOptions()

        ' Clearing lets a repeated call rebuild the list instead of extending it.
        If Not colControlsOptions Is Nothing Then colControlsOptions.Clear()

        ' Not a column position: 10 is the side buttons' width and the offset of the path boxes
        ' beside them.
        Dim intCol1 As Short = 10
        Dim intCol2 As Short = 70
        Dim intCol3 As Short = intCol2 + 230
        Dim intCol4 As Short = intCol3 + 230
        columnY = 60


        Dim lblFontSize As New LabelKC
        colControlsOptions.Add(lblFontSize)
        With lblFontSize
            ' The text comes from the current language object with a colon appended, so a language
            ' change shows only after this routine runs again.
            .Text = objOptions.Language.Involute_Precision.ToString & ":"
            .PropertyName = "Involute_Precision"
            .Left = intCol2
            .Top = columnY + 3
        End With
        columnY += columnSpacingY

        'INVOLUTE PRECISION
        colControlsOptions.Add(cboInvolutePrecision)
        ' This combo is a shared field, not a local, so clearing Items below keeps repeated builds
        ' from listing every enum member twice.
        With cboInvolutePrecision
            .Left = intCol2
            .Top = columnY
            .Width = defaultWidth * 2
            .Height = defaultHeight
            .Items.Clear()
            ' Enum.GetValues returns the members ordered by underlying value, and each one is
            ' added boxed, so an item displays as its member name.
            For Each member In [Enum].GetValues(GetType(Options.InvolutePrecision))
                .Items.Add(member)
            Next
            ' The saved setting's member name equals the matching item's display text, so the
            ' combo opens showing the current value.
            .Text = objOptions.Involute_Precision.ToString
            .Components.Add(objOptions)
            ' Uses the same PropertyName as the label above, so the label and the combo share one
            ' key.
            .PropertyName = "Involute_Precision"
            .FontStyle = FontStyle.Regular
        End With
        columnY += columnSpacingY

        'DECIMAL PLACES
        Dim lblDPLaces As New LabelKC
        colControlsOptions.Add(lblDPLaces)
        With lblDPLaces
            .Text = objOptions.Language.Decimal_Places.ToString & ":"
            .PropertyName = "Decimal_Places"
            .Left = intCol2
            .Top = columnY + 3
        End With
        columnY += columnSpacingY

        colControlsOptions.Add(cboDecimalPlaces)
        With cboDecimalPlaces
            .Left = intCol2
            .Top = columnY
            .Width = defaultWidth * 2
            .Height = defaultHeight
            .Items.Clear()
            For Each member In [Enum].GetValues(GetType(Options.enmDecimalPlaces))
                .Items.Add(member)
            Next
            .Text = objOptions.Decimal_Places.ToString
            .Components.Add(objOptions)
            .PropertyName = "Decimal_Places"
            .FontStyle = FontStyle.Regular
        End With
        columnY += columnSpacingY

        'DEFAULT UNITS
        Dim lblDefUnits As New LabelKC
        colControlsOptions.Add(lblDefUnits)
        With lblDefUnits
            .Text = objOptions.Language.Default_Units.ToString & ":"
            .PropertyName = "Default_Units"
            .Left = intCol2
            .Top = columnY + 3
        End With
        columnY += columnSpacingY

        colControlsOptions.Add(cboDefaultUnits)
        With cboDefaultUnits
            .Left = intCol2
            .Top = columnY
            .Width = defaultWidth * 2
            .Height = defaultHeight
            .Items.Clear()
            For Each member In [Enum].GetValues(GetType(ciUnits))
                .Items.Add(member)
            Next
            .Text = objOptions.Default_Units.ToString
            .Components.Add(objOptions)
            .PropertyName = "Default_Units"
            .FontStyle = FontStyle.Regular
        End With
        columnY += columnSpacingY

        'LINE WEIGHT
        Dim lblLineWeight As New LabelKC
        colControlsOptions.Add(lblLineWeight)
        With lblLineWeight
            .Text = objOptions.Language.Line_Weight.ToString & ":"
            .PropertyName = "Line_Weight"
            .Left = intCol2
            .Top = columnY + 3
        End With
        columnY += columnSpacingY

        colControlsOptions.Add(cboLineWeight)
        With cboLineWeight
            .Left = intCol2
            .Top = columnY
            .Width = defaultWidth * 2
            .Height = defaultHeight
            .Items.Clear()
            For Each member In [Enum].GetValues(GetType(Options.LineWeight))
                .Items.Add(member)
            Next
            ' Items(1) is the member with the second-smallest value. The enum must have at least
            ' two members, or this line throws. The saved line weight is not read here.
            .Text = .Items(1).ToString
            ' Attached to objOptions.Style rather than objOptions. Its PropertyName is the
            ' control's own name, not a setting name.
            .Components.Add(objOptions.Style)
            .PropertyName = "cboLineWeight"
            .FontStyle = FontStyle.Regular
        End With
        columnY += columnSpacingY

        'IMAGE QUALITY
        Dim lblImageQuality As New LabelKC
        colControlsOptions.Add(lblImageQuality)
        With lblImageQuality
            .Text = objOptions.Language.Image_Quality.ToString & ":"
            .PropertyName = "Image_Quality"
            .Left = intCol2
            .Top = columnY + 3
        End With
        columnY += columnSpacingY

        colControlsOptions.Add(cboImageQuality)
        With cboImageQuality
            .Left = intCol2
            .Top = columnY
            .Width = defaultWidth * 2
            .Height = defaultHeight
            .Items.Clear()
            For Each member In [Enum].GetValues(GetType([Options].Smoothing))
                .Items.Add(member)
            Next
            ' Like line weight, this starts on the second enum member whatever objOptions holds.
            .Text = .Items(1).ToString
            .Components.Add(objOptions)
            .PropertyName = "cboImageQuality"
            .FontStyle = FontStyle.Regular
        End With
        columnY += columnSpacingY

        'MAX NUMBER OF TEETH
        Dim lblMaxTeeth As New LabelKC
        colControlsOptions.Add(lblMaxTeeth)
        With lblMaxTeeth
            ' Unlike the other labels, no ToString call and no colon are added here.
            .Text = objOptions.Language.Max_Number_of_Teeth
            .PropertyName = "Max_Number_of_Teeth"
            .Left = intCol2
            .Top = columnY + 3
        End With
        columnY += columnSpacingY

        ' A new local text box on each call. Only colControlsOptions keeps a reference to it.
        Dim txtMaxTeeth As New TextBoxKC
        colControlsOptions.Add(txtMaxTeeth)
        With txtMaxTeeth
            .IsReadOnly = False
            .Text = objOptions.Max_Number_of_Teeth
            .Top = columnY
            .Left = intCol2
            .Width = defaultWidth * 2
            .Height = defaultHeight
            .Components.Add(objOptions)
            .PropertyName = "Max_Number_of_Teeth"
        End With
        columnY += columnSpacingY

        'LANGUAGES
        Dim lblLanguage As New LabelKC
        colControlsOptions.Add(lblLanguage)
        With lblLanguage
            .Text = objOptions.Language.Language_Selector.ToString & ":"
            .PropertyName = "Language_Selector"
            .Left = intCol2
            .Top = columnY + 3
        End With
        columnY += columnSpacingY

        colControlsOptions.Add(cboLanguages)
        With cboLanguages
            .Left = intCol2
            .Top = columnY
            .Width = defaultWidth * 2
            .Height = defaultHeight
            .Items.Clear()
            For Each member In [Enum].GetValues(GetType(Languages))
                .Items.Add(member)
            Next
            ' The current language is read from the language object, not from a direct option
            ' field.
            .Text = objOptions.Language.myLang.ToString
            .Components.Add(objOptions)
            .PropertyName = "Language_Selector"
            .FontStyle = FontStyle.Regular
        End With
        columnY += columnSpacingY
        ' 21 / 2 is 10.5, and assigning the result to a Short rounds half to even. From 354 the
        ' cursor becomes 364, not 365.
        columnY += columnSpacingY / 2 'Shift down 1/2 of a columnSpacing

        'ENABLE LABEL EDIT
        colControlsOptions.Add(chkEnableLabelEdit)
        With chkEnableLabelEdit
            .Left = intCol2
            .Top = columnY
            ' A fixed English string, so this text does not follow the selected language.
            .Text = "Enable Label Edit (Ctrl key)"
            .Width = defaultWidth * 2
            .Height = 12
            .Components.Add(objOptions)
            .PropertyName = "chkEnableLabelEdit"
            .VisibleEnabledOnExpandedOnly = False
            .Checked = False
            .Enabled = True
        End With
        columnY += columnSpacingY

        'Save Language
        Dim btnEditPart As New ButtonTxtKC
        colControlsOptions.Add(btnEditPart)
        With btnEditPart
            ' Buttons attach to objFormControls instead of objOptions. Their text is fixed
            ' English, like the checkbox above.
            .Text1 = "Save Currect Language"
            .Text2 = ""
            .Width = defaultWidth * 2
            .Height = 22
            .Components.Add(objFormControls)
            .PropertyName = "Save_Language"
            .UniqueName = "Save_Language"
            .Left = intCol2
            .Top = columnY
        End With
        ' The extra 10 separates the stacked buttons: save at 385, export at 416, import at 447.
        columnY += columnSpacingY + 10

        'Export and Import Language (Form1.ButtonTxtKC_MouseUp: ExportLanguage, ImportLanguage)
        Dim btnExportLanguage As New ButtonTxtKC
        colControlsOptions.Add(btnExportLanguage)
        With btnExportLanguage
            .Text1 = "Export Language"
            .Text2 = ""
            .Width = defaultWidth * 2
            .Height = 22
            .Components.Add(objFormControls)
            .UniqueName = "btnExportLanguage"
            .Left = intCol2
            .Top = columnY
        End With
        columnY += columnSpacingY + 10

        Dim btnImportLanguage As New ButtonTxtKC
        colControlsOptions.Add(btnImportLanguage)
        With btnImportLanguage
            .Text1 = "Import Language"
            .Text2 = ""
            .Width = defaultWidth * 2
            .Height = 22
            .Components.Add(objFormControls)
            .UniqueName = "btnImportLanguage"
            .Left = intCol2
            .Top = columnY
        End With
        columnY = 60

        ''COLORS COLUMN

        'FontCategory Font_Options
        Dim lblFontOptions As New LabelKC
        ' The second column starts again at 60: font label at 63 and its combo at 81, color label
        ' at 105 and its combo at 123.
        colControlsOptions.Add(lblFontOptions)
        With lblFontOptions
            .Text = objOptions.Language.Font_Options.ToString & ":"
            .PropertyName = "Font_Options"
            .Left = intCol3
            .Top = columnY + 3
        End With
        columnY += columnSpacingY

        ' Unlike the shared combos, this one is created new on each call.
        Dim cboFontOptions As New ComboBoxKC
        colControlsOptions.Add(cboFontOptions)
        With cboFontOptions
            .Left = intCol3
            .Top = columnY
            .Width = defaultWidth * 2
            .Height = defaultHeight
            .Items.Clear()
            For Each member In [Enum].GetValues(GetType(FontOptions))
                .Items.Add(member)
            Next
            ' Placeholder text that matches none of the items, so no option appears chosen when
            ' the screen opens.
            .Text = "Select a font option"
            .Components.Add(objOptions.Style)
            .PropertyName = "cboFontOptions"
            .FontStyle = FontStyle.Regular
        End With
        columnY += columnSpacingY

        'ColorCategory Color_Options
        Dim lblColorOptions As New LabelKC
        colControlsOptions.Add(lblColorOptions)
        With lblColorOptions
            .Text = objOptions.Language.Color_Options.ToString & ":"
            .PropertyName = "Color_Options"
            .Left = intCol3
            .Top = columnY + 3
        End With
        columnY += columnSpacingY

        Dim cboColorsOption As New ComboBoxKC
        colControlsOptions.Add(cboColorsOption)
        With cboColorsOption
            .Left = intCol3
            .Top = columnY
            .Width = defaultWidth * 2
            .Height = defaultHeight
            .Items.Clear()
            For Each member In [Enum].GetValues(GetType(ColorOptions))
                .Items.Add(member)
            Next
            .Text = "Select a color option"
            .Components.Add(objOptions.Style)
            .PropertyName = "cboColorsOption"
            .FontStyle = FontStyle.Regular
        End With
        ' The extra 10 moves the cursor from 144 to 154 before the gradient label.
        columnY += columnSpacingY + 10


        'Gradient Control
        Dim lblGradientControl As New LabelKC
        colControlsOptions.Add(lblGradientControl)
        With lblGradientControl
            .Text = objOptions.Language.Gradient_Control.ToString
            .PropertyName = "Gradient_Control"
            .Left = intCol3
            ' No +3 here, so this label sits right at 154.
            .Top = columnY
            ' The step is taken inside the With, after Top is set, so only the slider moves: the
            ' cursor goes to 165 and the slider's Top to 170.
            columnY += columnSpacingY - 10
        End With


        ' A shared slider that gets only a UniqueName, with no Components or PropertyName.
        colControlsOptions.Add(slrColorGradient)
        With slrColorGradient
            .UniqueName = "slrColorGradient"
            .ForeColor = System.Drawing.Color.LightSteelBlue
            .SliderColor = System.Drawing.Color.DodgerBlue
            .Left = intCol3
            .Top = columnY + 5
            .Height = 25
            .Width = defaultWidth * 2

        End With
        columnY += columnSpacingY

        ' Together with the step just above, this leaves a 52-pixel gap: the save button lands at
        ' 217.
        columnY += columnSpacingY + 10

        'Save objOptions Style & Font Info
        Dim btnSavePartStyle As New ButtonTxtKC
        colControlsOptions.Add(btnSavePartStyle)
        With btnSavePartStyle
            .Text1 = "Save Color & Font Style"
            .Text2 = ""
            .Width = defaultWidth * 2
            .Height = 24
            .Components.Add(objFormControls)
            .PropertyName = "Save_Color_Font_Style"
            .UniqueName = "Save_Color_Font_Style"
            .Left = intCol3
            .Top = columnY
            ' Again the cursor moves after Top is taken. With the next line, the load button lands
            ' at 259, 42 below the save button.
            columnY += columnSpacingY
        End With
        columnY += columnSpacingY

        Dim btnLoadPartStyle As New ButtonTxtKC
        colControlsOptions.Add(btnLoadPartStyle)
        With btnLoadPartStyle
            .Text1 = "Load Color & Font Style"
            .Text2 = ""
            .Width = defaultWidth * 2
            .Height = 24
            .Components.Add(objFormControls)
            .PropertyName = "Load_Color_Font_Style"
            .UniqueName = "Load_Color_Font_Style"
            .Left = intCol3
            .Top = columnY
        End With

        '3RD COLUMN
        columnY = 60

        'CAD Version
        Dim lblCADP As New LabelKC
        ' The third column starts at 60 as well. The CAD version label is at 63 and its combo at
        ' 81.
        colControlsOptions.Add(lblCADP)
        With lblCADP
            .Text = objOptions.Language.CAD_Version.ToString & ":"
            .PropertyName = "CAD_Version"
            .Left = intCol4
            .Top = columnY + 3
        End With
        columnY += columnSpacingY

        colControlsOptions.Add(cboCADVersion)
        With cboCADVersion
            .Left = intCol4
            .Top = columnY
            .Width = defaultWidth * 2
            .Height = defaultHeight
            .Items.Clear()
            For Each member In [Enum].GetValues(GetType(Options.SWVersion))
                .Items.Add(member)
            Next
            ' Items(1) is a boxed enum member, and its ToString gives the member name for
            ' Text. The same two-member rule as the line-weight list applies.
            .Text = .Items(1).ToString
            .Components.Add(objOptions)
            .PropertyName = "cboCADVersion"
            .FontStyle = FontStyle.Regular
        End With
        ' This step and the next leave an empty row, so the checkbox sits at 127.
        columnY += columnSpacingY

        columnY += columnSpacingY

        'Constrain Involute Sketch Checkbox
        colControlsOptions.Add(chkConstrainInvoluteSketch)
        With chkConstrainInvoluteSketch
            .Left = intCol4
            .Top = columnY + 4
            .Text = objOptions.Language.Constrain_Involute_Sketch.ToString
            .Width = defaultWidth * 2
            .Height = 12
            .Components.Add(objOptions)
            .PropertyName = "Constrain_Involute_Sketch"
            .VisibleEnabledOnExpandedOnly = False
            ' Starts checked on every build. The stored option is not read here.
            .Checked = True
            .Enabled = True
        End With
        columnY += columnSpacingY

        'Default AssemblyTemplateFile
        columnY += columnSpacingY

        ' Two steps since the checkbox put this label at 168.
        Dim lblAssemblyTemplateFile As New LabelKC
        colControlsOptions.Add(lblAssemblyTemplateFile)
        With lblAssemblyTemplateFile
            .Text = objOptions.Language.Assembly_Template_File.ToString & ":"
            .PropertyName = "Assembly_Template_File"
            .Top = columnY + 3
            .Left = intCol4
        End With
        columnY += columnSpacingY

        colControlsOptions.Add(txtAssemblyTemplateFile)
        With txtAssemblyTemplateFile
            .IsReadOnly = True
            ' Read-only and emptied on each build, so the stored template path is not shown here.
            .Text = ""
            .Top = columnY
            ' The box starts at 540 and is 150 wide, so with the 10-wide side button at 530 the
            ' pair spans 530 to 690, the same as a 160-wide combo.
            .Left = intCol4 + intCol1
            .Width = defaultWidth * 2 - intCol1
            .Height = defaultHeight * 1.5
            .Components.Add(objOptions)
            .PropertyName = "txtAssemblyTemplateFile"
        End With

        ' A narrow browse button on the left of the path box, as tall as the box (31.5 before
        ' conversion).
        Dim btnAssemblyTemplateFile As New SideButtonKC
        colControlsOptions.Add(btnAssemblyTemplateFile)
        With btnAssemblyTemplateFile
            .Width = intCol1
            .Left = intCol4
            .Top = columnY
            .Height = defaultHeight * 1.5
            .Components.Add(objOptions)
            .UniqueName = "btnAssemblyTemplateFile"
            .ArrowInCenter = True
            .MouseOverText = "Browse Assembly Template File"
        End With
        ' The part-template group repeats the assembly layout one group lower: label at 231, box
        ' and button at 249.
        columnY += columnSpacingY

        'Default PartTemplateFile
        columnY += columnSpacingY

        Dim lblPartTemplateFile As New LabelKC
        colControlsOptions.Add(lblPartTemplateFile)
        With lblPartTemplateFile
            .Text = objOptions.Language.Part_Template_File.ToString & ":"
            .PropertyName = "Part_Template_File"
            .Top = columnY + 3
            .Left = intCol4
        End With
        columnY += columnSpacingY

        colControlsOptions.Add(txtPartTemplateFile)
        With txtPartTemplateFile
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = intCol4 + intCol1
            .Width = defaultWidth * 2 - intCol1
            .Height = defaultHeight * 1.5
            .Components.Add(objOptions)
            .PropertyName = "txtPartTemplateFile"
        End With

        Dim btnPartTemplateFile As New SideButtonKC
        colControlsOptions.Add(btnPartTemplateFile)
        With btnPartTemplateFile
            .Width = intCol1
            .Left = intCol4
            .Top = columnY
            .Height = defaultHeight * 1.5
            .Components.Add(objOptions)
            .UniqueName = "btnPartTemplateFile"
            .ArrowInCenter = True
            .MouseOverText = "Browse Part Template File"
        End With
        columnY += columnSpacingY

        ' Another blank row, so the tooth creation label lands at 294 and its combo at 312.
        columnY += columnSpacingY

        'ToothCreation
        Dim lblToothCreation As New LabelKC
        colControlsOptions.Add(lblToothCreation)
        With lblToothCreation
            .Text = objOptions.Language.Tooth_Creation.ToString & ":"
            .PropertyName = "Tooth_Creation"
            .Left = intCol4
            .Top = columnY + 3
        End With
        columnY += columnSpacingY

        colControlsOptions.Add(cboToothCreation)
        With cboToothCreation
            .Left = intCol4
            .Top = columnY
            .Width = defaultWidth * 2
            .Height = defaultHeight
            .Items.Clear()
            For Each member In [Enum].GetValues(GetType(Options.enmToothCreation))
                .Items.Add(member)
            Next
            ' Uses the second enum member, so this enum also needs at least two members.
            .Text = .Items(1).ToString
            .Components.Add(objOptions)
            .PropertyName = "Tooth_Creation"
            .FontStyle = FontStyle.Regular
        End With
        ' The last step leaves columnY at 333 once the options screen is built.
        columnY += columnSpacingY
    End Sub


End Module
