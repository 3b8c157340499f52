' Builds two groups of custom controls and places them by coordinates. CreateControlsSpurOptions
' stacks a centred "Options" heading and six check boxes in one column, adds each to
' colSpurExpOptions, and marks each as shown only on the expanded form. CreateControlsFormFrame
' adds the window chrome to colControlsForm, with most positions worked out from Form1's current
' size, so Form1 must be sized before it runs. Both methods take display text from
' objOptions.Language, and most controls also get objFormControls in their Components. The shared
' columnY acts as the vertical cursor for the options column.
Option Explicit On
Imports GearTrax.ModuleControls
Imports GearTrax.FormControls
Partial Friend Module CreateControls
    Public Sub CreateControlsSpurOptions()
        Dim optionsLabel As New LabelKC
        Call colSpurExpOptions.Add(optionsLabel)
        optionsLabel.Text = objOptions.Language.Options.ToString()
        optionsLabel.PropertyName = "Options"
        ' Centres the heading between the first two standard widths, then shifts it 10 left; with
        ' widths 100 and 300 this gives 100 + 100 - 10 = 190.
        optionsLabel.Left = intFormWidthStandard(1) + (intFormWidthStandard(2) - intFormWidthStandard(1)) / 2 - 10
        optionsLabel.Top = 40
        optionsLabel.FontSize = 16
        optionsLabel.Text_Alignment = TextAlignment.Center
        optionsLabel.VisibleEnabledOnExpandedOnly = True

        Dim colSpacing As Short
        colSpacing = intFormWidthStandard(1)
        ' columnY is the shared row cursor; after each check box it grows by 1.5 row spacings, so
        ' with a spacing of 20 the rows sit at 80, 110, 140 and so on.
        columnY = 80
        Dim chkFullFillet As New CheckBoxKC
        Call colSpurExpOptions.Add(chkFullFillet)
        With chkFullFillet
            .Left = colSpacing
            .Top = columnY
            .Text = objOptions.Language.Full_Fillet_Radius_Hobbed.ToString()
            ' The full-fillet box is bound to "Manufacturing_Method" and not to a name matching
            ' its text, so code that reads this property goes through that name.
            .PropertyName = "Manufacturing_Method"
            .Width = defaultWidth * 2
            .Height = 12
        End With
        With chkFullFillet
            .Components.Add(objFormControls)
            .VisibleEnabledOnExpandedOnly = True
        End With
        columnY = columnY + columnSpacingY * 1.5
        ' chkSpurJoinedParts, chkShowLineofAction and chkShowOverUnderPins are not created in this
        ' method, so they must already exist before it is called; the other boxes are created
        ' locally.
        Call colSpurExpOptions.Add(chkSpurJoinedParts)
        With chkSpurJoinedParts
            ' Every box after the first is flagged as a PRO feature; the full-fillet box is not.
            .IsPROFeature = True
            .Left = colSpacing
            .Top = columnY
            .Text = objOptions.Language.Joined_Parts.ToString()
            .PropertyName = "Joined_Parts"
            .Width = defaultWidth * 2
            .Height = 12
            .Components.Add(objFormControls)
            .VisibleEnabledOnExpandedOnly = True
        End With
        columnY = columnY + columnSpacingY * 1.5


        Dim chkShowSplinePinion As New CheckBoxKC
        Call colSpurExpOptions.Add(chkShowSplinePinion)
        With chkShowSplinePinion
            .IsPROFeature = True
            .Left = colSpacing
            .Top = columnY
            .Text = objOptions.Language.Internal_Spline_as_Bore_for_Pinion.ToString()
            .PropertyName = "Internal_Spline_as_Bore_for_Pinion"
            .Width = defaultWidth * 2
            .Height = 12
        End With
        With chkShowSplinePinion
            .Components.Add(objFormControls)
            .VisibleEnabledOnExpandedOnly = True
        End With
        columnY = columnY + columnSpacingY * 1.5
        Dim chkShowSplineGear As New CheckBoxKC
        Call colSpurExpOptions.Add(chkShowSplineGear)
        With chkShowSplineGear
            .IsPROFeature = True
            .Left = colSpacing
            .Top = columnY
            .Text = objOptions.Language.Internal_Spline_as_Bore_for_Gear.ToString()
            .PropertyName = "Internal_Spline_as_Bore_for_Gear"
            .Width = defaultWidth * 2
            .Height = 12
        End With
        With chkShowSplineGear
            .Components.Add(objFormControls)
            .VisibleEnabledOnExpandedOnly = True
        End With
        columnY = columnY + columnSpacingY * 1.5

        Dim chkShowMinimumToothThicknessMin As New CheckBoxKC
        Call colSpurExpOptions.Add(chkShowMinimumToothThicknessMin)
        With chkShowMinimumToothThicknessMin
            .IsPROFeature = True
            .Left = colSpacing
            .Top = columnY
            .Text = objOptions.Language.Show_Minimum_Tooth_Thickness.ToString()
            .PropertyName = "Show_Minimum_Tooth_Thickness"
            .Width = defaultWidth * 2
            .Height = 12
        End With
        With chkShowMinimumToothThicknessMin
            .Components.Add(objFormControls)
            .VisibleEnabledOnExpandedOnly = True
        End With
        columnY = columnY + columnSpacingY * 1.5

        Call colSpurExpOptions.Add(chkShowLineofAction)
        With chkShowLineofAction
            .IsPROFeature = True
            .Left = colSpacing
            .Top = columnY
            .Text = objOptions.Language.Show_Line_of_Action.ToString()
            .PropertyName = "Show_Line_of_Action"
            .Width = defaultWidth * 2
            .Height = 12
            .Components.Add(objFormControls)
            .VisibleEnabledOnExpandedOnly = True
        End With
        columnY = columnY + columnSpacingY * 1.5
        Call colSpurExpOptions.Add(chkShowOverUnderPins)
        With chkShowOverUnderPins
            .IsPROFeature = True
            .Left = colSpacing
            .Top = columnY
            .Text = objOptions.Language.Show_Over_Under_Pins.ToString()
            .PropertyName = "Show_Over_Under_Pins"
            .Width = defaultWidth * 2
            .Height = 12
            .Components.Add(objFormControls)
            .VisibleEnabledOnExpandedOnly = True
        End With
    End Sub
    Public Sub CreateControlsFormFrame()
        '*****************************************
        'Page Controls
        Call colControlsForm.Add(FormFrameMS)
        ' The 16x16 size is replaced by the form's own width and height a few lines later, so the
        ' frame ends up covering the whole form with its Left still at Form1.Width - 22.
        With FormFrameMS
            .Left = Form1.Width - 22
            .Top = 4
            .Width = 16
            .Height = 16
            .Width = Form1.Width
            .Height = Form1.Height
        End With
        '------------
        Call colControlsForm.Add(btnExit)
        With btnExit
            ' The top-right buttons are placed 40 apart from the right edge: exit -40, minimise
            ' -80, options -120, redo -160, undo -200, notes -240; on an 800-wide form exit sits
            ' at 760.
            .Left = Form1.Width - 40
            .Top = 4
            .Width = 16
            .Height = 16
            .MouseOverText = objOptions.Language.Exit_Text.ToString()
        End With
        '------------
        Call colControlsForm.Add(btnTether)
        With btnTether
            .Left = 15
            .Top = Form1.Height - 20
            .Height = 8
            .Offset = 2
            ' Height must be set before this line, because the width is taken from it: 8 * 3 = 24.
            .Width = .Height * 3
            .MouseOverText = objOptions.Language.Tether.ToString
        End With
        '------------
        Call colControlsForm.Add(btnNotesButton)
        With btnNotesButton
            .Left = Form1.Width - 240
            .Top = 6
            .Height = 14
            .Width = 10
            .Offset = 2
            .MouseOverText = objOptions.Language.Notes.ToString
        End With
        '-----------
        Call colControlsForm.Add(btnMin)
        With btnMin
            .Left = Form1.Width - 80
            .Top = 4
            .Width = 16
            .Height = 16
            .Visible = True
            .MouseOverText = objOptions.Language.Minimize.ToString()
        End With
        '-------
        Call colControlsForm.Add(btnOptions)
        With btnOptions
            .Left = Form1.Width - 120
            .Top = 4
            ' Square is used here in place of the separate Width and Height set on the
            ' neighbouring buttons.
            .Square = 16
            .Visible = True

            .MouseOverText = objOptions.Language.General_Options.ToString()
        End With
        '-----------
        Call colControlsForm.Add(btnUndo)
        With btnUndo
            .Left = Form1.Width - 200
            .Top = 4
            .Width = 14
            .Height = 14
            .Visible = True

            .MouseOverText = objOptions.Language.Undo.ToString()
        End With
        '-----------
        Call colControlsForm.Add(btnRedo)
        With btnRedo
            .Left = Form1.Width - 160
            .Top = 4
            .Width = 14
            .Height = 14
            .Visible = True
            .MouseOverText = objOptions.Language.Redo.ToString()
        End With
        '-----------
        Call colControlsForm.Add(lblFormTitle)
        With lblFormTitle
            ' The left edge is put at the form's horizontal middle, and centre alignment is used
            ' so the title lines up around that point.
            .Left = Form1.Width / 2
            .Top = 4
            .FontSize = 14
            .Text_Alignment = TextAlignment.Center
            .PropertyName = "lblFormTitle"

        End With
        '-----------
        Call colControlsForm.Add(cboGearTraxTabs)
        With cboGearTraxTabs
            .Left = 100
            .Top = 2
            .Width = 160
            .Height = defaultHeight
            ' Starts the selector on "Spur_Helical" before its items are filled in.
            .Text = "Spur_Helical"
            .BackColor = Color.Transparent
            ' The list is cleared before it is filled, so calling this method again does not add
            ' each tab twice.
            .Items.Clear()
            Dim tab As Object
            ' Adds one item for each value of enmGearTraxTabs, in the enum's value order, so new
            ' enum members show up in the selector with no change here.
            For Each tab In System.Enum.GetValues(GetType(FormControls.enmGearTraxTabs))
                .Items.Add(tab)
            Next
            .Components.Add(objFormControls)
            .PropertyName = "cboGearTraxTabs"
            .FontStyle = FontStyle.Regular
            .FontSize = 11
            .MouseOverText = objOptions.Language.Component_Selector.ToString
        End With
        '----------------
        Dim cbomenu As New ComboBoxKC
        Call colControlsForm.Add(cbomenu)
        With cbomenu
            .Left = 45
            .Top = 2
            .Width = 55
            .Height = defaultHeight
            .Text = "Menu"
            .BackColor = Color.Transparent
            .Components.Add(objFormControls)
            .PropertyName = "Menu"
            .FontStyle = FontStyle.Regular

        End With
        Call colControlsForm.Add(btnSideRetractor)
        With btnSideRetractor
            .Width = 7
            .Height = 20
            .Left = 772
            ' Centres the retractor vertically; with a 600-high form it gives (600 - 20) / 2 =
            ' 290. Its Left is fixed at 772 and does not follow the form width.
            .Top = (Form1.Height - .Height) / 2
            .Components.Add(objFormControls)
            ' Uses the same PropertyName, "Menu", as the menu combo box above.
            .PropertyName = "Menu"
            .VisibleEnabledOnExpandedOnly = True
        End With
        Dim btnSoftwareIcon As New ButtonImgKC
        Call colControlsForm.Add(btnSoftwareIcon)
        With btnSoftwareIcon
            ' Takes the first image in Form1.ImageList2, so that list must hold at least one image
            ' or this lookup fails.
            .Image = Form1.ImageList2.Images(0)
            .Width = 16
            .Height = 16
            .Left = 8
            .Top = 5
            .FontStyle = FontStyle.Regular
            .UniqueName = "btnIcon"
            .WithBorder = False

        End With
    End Sub
End Module
