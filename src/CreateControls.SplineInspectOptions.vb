' Builds the expert-mode spline pages. It creates labels, text boxes and combo boxes, gives each
' one a position, and appends it to one of two collections: colSplinesExpInspect for the
' inspection page and colSplinesExpOptions for the options page. Both methods share the
' module-level vertical cursor columnY. Each resets it on entry and advances it after every row,
' so controls must be created in the written order for rows to stack without overlap. Caption text
' is read from objOptions.Language when the method runs. Input controls are tied to a data object
' through Components plus PropertyName: inspection boxes go to objSplineINT or objSplineEXT, and
' options combos go to objOptions.
Partial Module CreateControls

    ''' <summary>
    ''' Lays out two stacked blocks, internal first and external second. Each block has a centered
    ''' heading, a pins section and a span section. Every input row pairs a text box in the rightX
    ''' column with its caption startX (170) units to its left. Rows advance columnY by
    ''' columnSpacingY, and sections get an extra 10 between them. columnY is left at the last row's
    ''' position when the method returns.
    ''' </summary>
    Public Sub CreateControlsSplinesExpInspect()
        Dim startX As Short = 170
        ' rightX is the x of the input column, and every other x is derived from it. For example,
        ' if intFormWidthSplineInspect(1) were 400, rightX is 570, captions sit at 400, section
        ' titles at 390 and the centered headings at 485. Because rightX is a Short, the sum has
        ' to fit the Short range or the assignment raises an overflow.
        Dim rightX As Short = intFormWidthSplineInspect(1) + startX + 0

        '---------------------------------------------------------------------------------------------------------------------
        ' Adding controls for EXPERT Mode for INTERNAL inspection
        columnY = 30

        ' Heading for the internal block. rightX - startX / 2 is 85 left of the input column,
        ' midway between captions and boxes, and the label is center-aligned with font size 14 so
        ' it reads as a title. It has no paired input and takes a full row.
        Dim objLabelSPLINE_INTERNAL As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_INTERNAL)
        With objLabelSPLINE_INTERNAL
            .Text = objOptions.Language.INTERNAL.ToString
            .PropertyName = "INTERNAL"
            .Left = rightX - startX / 2
            .Top = columnY
            .FontSize = 14
            .Text_Alignment = TextAlignment.Center
        End With
        columnY += columnSpacingY

        ' Section titles sit 10 further left than the row captions (rightX - startX - 10), so they
        ' stand out as headings over the rows beneath them. They take a row of their own, hence
        ' the increment right after.
        Dim objLabelSPLINE_INTERNAL_MB_PINS As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_INTERNAL_MB_PINS)
        With objLabelSPLINE_INTERNAL_MB_PINS
            .Text = objOptions.Language.Measurement_Between_Pins.ToString()
            .PropertyName = "Measurement_Between_Pins"
            .Left = rightX - startX - 10
            .Top = columnY
            .FontSize = 14
        End With
        columnY += columnSpacingY

        ' Each input row creates the text box first and its caption second, both using the same
        ' columnY. columnY is advanced only after the caption, so moving the increment between the
        ' two would put the caption one row below its box. This box binds to the Pin_Diameter
        ' property of objSplineINT and stays editable.
        Dim objTextBoxSPLINE_INTERNAL_MB_PINS As New TextBoxKC
        colSplinesExpInspect.Add(objTextBoxSPLINE_INTERNAL_MB_PINS)
        With objTextBoxSPLINE_INTERNAL_MB_PINS
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = rightX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Pin_Diameter"
        End With

        Dim objLabelSPLINE_INTERNAL_MB_PINS_PD As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_INTERNAL_MB_PINS_PD)
        With objLabelSPLINE_INTERNAL_MB_PINS_PD
            .Text = objOptions.Language.Pin_Diameter.ToString() + ":"
            .PropertyName = "Pin_Diameter"
            ' The +3 offset lowers the caption slightly so its text lines up with the text inside
            ' the box beside it.
            .Top = columnY + 3
            .Left = rightX - startX
        End With
        columnY += columnSpacingY

        ' The maximum actual reading is bound to Measurement_Between_Pins_Act_Max. The caption's
        ' PropertyName mirrors the Language member used for its Text (Actual_Maximum), not the
        ' data property the box binds to.
        Dim objTextBoxSPLINE_INTERNAL_MB_PINS_Max As New TextBoxKC
        colSplinesExpInspect.Add(objTextBoxSPLINE_INTERNAL_MB_PINS_Max)
        With objTextBoxSPLINE_INTERNAL_MB_PINS_Max
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = rightX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Measurement_Between_Pins_Act_Max"
        End With

        Dim objLabelSPLINE_INTERNAL_MB_PINS_Max As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_INTERNAL_MB_PINS_Max)
        With objLabelSPLINE_INTERNAL_MB_PINS_Max
            .Text = objOptions.Language.Actual_Maximum.ToString() + ":"
            .PropertyName = "Actual_Maximum"
            .Top = columnY + 3
            .Left = rightX - startX
        End With
        columnY += columnSpacingY

        ' Same row pattern as the maximum row: an editable box at rightX bound to the minimum
        ' actual value, then its caption 170 units left at columnY + 3.
        Dim objTextBoxSPLINE_INTERNAL_MB_PINS_Min As New TextBoxKC
        colSplinesExpInspect.Add(objTextBoxSPLINE_INTERNAL_MB_PINS_Min)
        With objTextBoxSPLINE_INTERNAL_MB_PINS_Min
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = rightX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Measurement_Between_Pins_Act_Min"
        End With

        Dim objLabelSPLINE_INTERNAL_MB_PINS_Min As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_INTERNAL_MB_PINS_Min)
        With objLabelSPLINE_INTERNAL_MB_PINS_Min
            .Text = objOptions.Language.Actual_Minimum.ToString() + ":"
            .PropertyName = "Actual_Minimum"
            .Top = columnY + 3
            .Left = rightX - startX
        End With
        columnY += columnSpacingY

        ' In this position the internal block offers an effective minimum. The external block's
        ' matching row binds Measurement_Over_Pins_Eff_Max and is captioned Effective_Maximum
        ' instead.
        Dim objTextBoxSPLINE_INTERNAL_MB_PINS_Eff_Min As New TextBoxKC
        colSplinesExpInspect.Add(objTextBoxSPLINE_INTERNAL_MB_PINS_Eff_Min)
        With objTextBoxSPLINE_INTERNAL_MB_PINS_Eff_Min
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = rightX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Measurement_Between_Pins_Eff_Min"
        End With

        Dim objLabelSPLINE_INTERNAL_MB_PINS_Eff_Min As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_INTERNAL_MB_PINS_Eff_Min)
        With objLabelSPLINE_INTERNAL_MB_PINS_Eff_Min
            .Text = objOptions.Language.Effective_Minimum.ToString() + ":"
            .PropertyName = "Effective_Minimum"
            .Top = columnY + 3
            .Left = rightX - startX
        End With
        columnY += columnSpacingY

        ' An extra 10 units of space separate the pins section from the span section below it.
        columnY += 10

        ' Span section title for the internal block. Like the pins title, it is offset 10 left of
        ' the captions, left-aligned and at font size 14.
        Dim objLabelSPLINE_INTERNAL_SPAN_MMT As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_INTERNAL_SPAN_MMT)
        With objLabelSPLINE_INTERNAL_SPAN_MMT
            .Text = objOptions.Language.Span_Measurement.ToString() + ":"
            .PropertyName = "Span_Measurement"
            .Left = rightX - startX - 10
            .Top = columnY
            .Text_Alignment = TextAlignment.Left
            .FontSize = 14
        End With
        columnY += columnSpacingY

        ' The span input binds to Chordal_Measurement_Teeth_to_Gage_Over on objSplineINT and is
        ' captioned Spaces_to_Gage_Over. The external block binds the same property name on
        ' objSplineEXT under a Teeth_to_Gage_Over caption.
        Dim objTextBoxSPLINE_INTERNAL_SPAN_MMT As New TextBoxKC
        colSplinesExpInspect.Add(objTextBoxSPLINE_INTERNAL_SPAN_MMT)
        With objTextBoxSPLINE_INTERNAL_SPAN_MMT
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = rightX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Chordal_Measurement_Teeth_to_Gage_Over"
        End With

        Dim objLabelSPLINE_INTERNAL_SPAN_MMT_GO As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_INTERNAL_SPAN_MMT_GO)
        With objLabelSPLINE_INTERNAL_SPAN_MMT_GO
            .Text = objOptions.Language.Spaces_to_Gage_Over.ToString() + ":"
            .PropertyName = "Spaces_to_Gage_Over"
            .Top = columnY + 3
            .Left = rightX - startX
        End With
        columnY += columnSpacingY

        ' The span minimum and maximum boxes are read-only, unlike every box above them. The user
        ' cannot type into them, so they show the bound Chordal_Measurement_Min and
        ' Chordal_Measurement_Max values rather than accept entry.
        Dim objTextBoxSPLINE_INTERNAL_SPAN_MMT_Min As New TextBoxKC
        colSplinesExpInspect.Add(objTextBoxSPLINE_INTERNAL_SPAN_MMT_Min)
        With objTextBoxSPLINE_INTERNAL_SPAN_MMT_Min
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = rightX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Chordal_Measurement_Min"
        End With

        Dim objLabelSPLINE_INTERNAL_SPAN_MMT_Min As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_INTERNAL_SPAN_MMT_Min)
        With objLabelSPLINE_INTERNAL_SPAN_MMT_Min
            .Text = objOptions.Language.Measurement_Minimum.ToString() + ":"
            .PropertyName = "Measurement_Minimum"
            .Top = columnY + 3
            .Left = rightX - startX
        End With
        columnY += columnSpacingY

        ' The read-only maximum box follows the same placement as the minimum one, one
        ' columnSpacingY lower.
        Dim objTextBoxSPLINE_INTERNAL_SPAN_MMT_Max As New TextBoxKC
        colSplinesExpInspect.Add(objTextBoxSPLINE_INTERNAL_SPAN_MMT_Max)
        With objTextBoxSPLINE_INTERNAL_SPAN_MMT_Max
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = rightX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSplineINT)
            .PropertyName = "Chordal_Measurement_Max"
        End With

        ' This is the last internal row, and columnY is not advanced after it. The step before the
        ' external heading adds columnSpacingY + 10, which covers both this row and the gap
        ' between the two blocks.
        Dim objLabelSPLINE_INTERNAL_SPAN_MMT_Max As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_INTERNAL_SPAN_MMT_Max)
        With objLabelSPLINE_INTERNAL_SPAN_MMT_Max
            .Text = objOptions.Language.Measurement_Maximum.ToString() + ":"
            .PropertyName = "Measurement_Maximum"
            .Top = columnY + 3
            .Left = rightX - startX
        End With

        '---------------------------------------------------------------------------------------------------------------------

        '---------------------------------------------------------------------------------------------------------------------
        ' Adding controls for EXPERT Mode for EXTERNAL inspection
        columnY += columnSpacingY + 10

        ' The external heading uses the same centered placement as the internal one (rightX - 85).
        ' From here down the block repeats the internal layout row for row, with objSplineEXT as
        ' the bound object.
        Dim objLabelSPLINE_EXTERNAL As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_EXTERNAL)
        With objLabelSPLINE_EXTERNAL
            .Text = objOptions.Language.EXTERNAL.ToString
            .PropertyName = "EXTERNAL"
            .FontSize = 14
            .Left = rightX - startX / 2
            .Top = columnY
            .Text_Alignment = TextAlignment.Center
        End With
        columnY += columnSpacingY

        ' Pins title for the external block. Same placement as the internal pins title: 10 left of
        ' the captions, left-aligned, font size 14.
        Dim objLabelSPLINE_EXTERNAL_MB_PINS As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_EXTERNAL_MB_PINS)
        With objLabelSPLINE_EXTERNAL_MB_PINS
            .Text = objOptions.Language.Measurement_Over_Pins.ToString() + ":"
            .PropertyName = "Measurement_Over_Pins"
            .Left = rightX - startX - 10
            .Top = columnY
            .Text_Alignment = TextAlignment.Left
            .FontSize = 14
        End With
        columnY += columnSpacingY

        ' Pin diameter for the external spline. The PropertyName matches the internal box, but the
        ' Components entry is objSplineEXT, so the value lands on the external object.
        Dim objTextBoxSPLINE_EXTERNAL_MB_PINS As New TextBoxKC
        colSplinesExpInspect.Add(objTextBoxSPLINE_EXTERNAL_MB_PINS)
        With objTextBoxSPLINE_EXTERNAL_MB_PINS
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = rightX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Pin_Diameter"
        End With

        Dim objLabelSPLINE_EXTERNAL_MB_PINS_PD As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_EXTERNAL_MB_PINS_PD)
        With objLabelSPLINE_EXTERNAL_MB_PINS_PD
            .Text = objOptions.Language.Pin_Diameter.ToString() + ":"
            .PropertyName = "Pin_Diameter"
            .Top = columnY + 3
            .Left = rightX - startX
        End With
        columnY += columnSpacingY

        ' Actual maximum and minimum over pins, both editable and bound to the
        ' Measurement_Over_Pins_Act_* properties of objSplineEXT.
        Dim objTextBoxSPLINE_EXTERNAL_MB_PINS_Max As New TextBoxKC
        colSplinesExpInspect.Add(objTextBoxSPLINE_EXTERNAL_MB_PINS_Max)
        With objTextBoxSPLINE_EXTERNAL_MB_PINS_Max
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = rightX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Measurement_Over_Pins_Act_Max"
        End With

        Dim objLabelSPLINE_EXTERNAL_MB_PINS_Max As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_EXTERNAL_MB_PINS_Max)
        With objLabelSPLINE_EXTERNAL_MB_PINS_Max
            .Text = objOptions.Language.Actual_Maximum.ToString() + ":"
            .PropertyName = "Actual_Maximum"
            .Top = columnY + 3
            .Left = rightX - startX
        End With
        columnY += columnSpacingY

        Dim objTextBoxSPLINE_EXTERNAL_MB_PINS_Min As New TextBoxKC
        colSplinesExpInspect.Add(objTextBoxSPLINE_EXTERNAL_MB_PINS_Min)
        With objTextBoxSPLINE_EXTERNAL_MB_PINS_Min
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = rightX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Measurement_Over_Pins_Act_Min"
        End With

        Dim objLabelSPLINE_EXTERNAL_MB_PINS_Min As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_EXTERNAL_MB_PINS_Min)
        With objLabelSPLINE_EXTERNAL_MB_PINS_Min
            .Text = objOptions.Language.Actual_Minimum.ToString() + ":"
            .PropertyName = "Actual_Minimum"
            .Top = columnY + 3
            .Left = rightX - startX
        End With
        columnY += columnSpacingY

        ' Effective maximum over pins. This is where the internal block has an effective minimum.
        ' The row spacing is the same.
        Dim objTextBoxSPLINE_EXTERNAL_MB_PINS_Eff_Max As New TextBoxKC
        colSplinesExpInspect.Add(objTextBoxSPLINE_EXTERNAL_MB_PINS_Eff_Max)
        With objTextBoxSPLINE_EXTERNAL_MB_PINS_Eff_Max
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = rightX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Measurement_Over_Pins_Eff_Max"
        End With

        Dim objLabelSPLINE_EXTERNAL_MB_PINS_Eff_Min As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_EXTERNAL_MB_PINS_Eff_Min)
        With objLabelSPLINE_EXTERNAL_MB_PINS_Eff_Min
            .Text = objOptions.Language.Effective_Maximum.ToString() + ":"
            .PropertyName = "Effective_Maximum"
            .Top = columnY + 3
            .Left = rightX - startX
        End With
        columnY += columnSpacingY

        ' An extra 10 units separate the external pins section from its span section, matching the
        ' internal block.
        columnY += 10

        Dim objLabelSPLINE_EXTERNAL_SPAN_MMT As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_EXTERNAL_SPAN_MMT)
        With objLabelSPLINE_EXTERNAL_SPAN_MMT
            .Text = objOptions.Language.Span_Measurement.ToString() + ":"
            .PropertyName = "Span_Measurement"
            .Left = rightX - startX - 10
            .Top = columnY
            .Text_Alignment = TextAlignment.Left
            .FontSize = 14
        End With
        columnY += columnSpacingY

        ' The external span input binds the same Chordal_Measurement_Teeth_to_Gage_Over name as
        ' the internal one, but on objSplineEXT.
        Dim objTextBoxSPLINE_EXTERNAL_SPAN_MMT As New TextBoxKC
        colSplinesExpInspect.Add(objTextBoxSPLINE_EXTERNAL_SPAN_MMT)
        With objTextBoxSPLINE_EXTERNAL_SPAN_MMT
            .IsReadOnly = False
            .Text = ""
            .Top = columnY
            .Left = rightX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Chordal_Measurement_Teeth_to_Gage_Over"
        End With

        Dim objLabelSPLINE_EXTERNAL_SPAN_MMT_GO As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_EXTERNAL_SPAN_MMT_GO)
        With objLabelSPLINE_EXTERNAL_SPAN_MMT_GO
            .Text = objOptions.Language.Teeth_to_Gage_Over.ToString() + ":"
            .PropertyName = "Teeth_to_Gage_Over"
            .Top = columnY + 3
            .Left = rightX - startX
        End With
        columnY += columnSpacingY

        ' The read-only span minimum and maximum for the external spline. Like the internal pair,
        ' they are display-only.
        Dim objTextBoxSPLINE_EXTERNAL_SPAN_MMT_Min As New TextBoxKC
        colSplinesExpInspect.Add(objTextBoxSPLINE_EXTERNAL_SPAN_MMT_Min)
        With objTextBoxSPLINE_EXTERNAL_SPAN_MMT_Min
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = rightX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Chordal_Measurement_Min"
        End With

        Dim objLabelSPLINE_EXTERNAL_SPAN_MMT_Min As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_EXTERNAL_SPAN_MMT_Min)
        With objLabelSPLINE_EXTERNAL_SPAN_MMT_Min
            .Text = objOptions.Language.Measurement_Minimum.ToString() + ":"
            .PropertyName = "Measurement_Minimum"
            .Top = columnY + 3
            .Left = rightX - startX
        End With
        columnY += columnSpacingY

        Dim objTextBoxSPLINE_EXTERNAL_SPAN_MMT_Max As New TextBoxKC
        colSplinesExpInspect.Add(objTextBoxSPLINE_EXTERNAL_SPAN_MMT_Max)
        With objTextBoxSPLINE_EXTERNAL_SPAN_MMT_Max
            .IsReadOnly = True
            .Text = ""
            .Top = columnY
            .Left = rightX
            .Width = defaultWidth
            .Height = defaultHeight
            .Components.Add(objSplineEXT)
            .PropertyName = "Chordal_Measurement_Max"
        End With

        ' This is the final caption of the page, and columnY is left at this row when the method
        ' ends.
        Dim objLabelSPLINE_EXTERNAL_SPAN_MMT_Max As New LabelKC
        colSplinesExpInspect.Add(objLabelSPLINE_EXTERNAL_SPAN_MMT_Max)
        With objLabelSPLINE_EXTERNAL_SPAN_MMT_Max
            .Text = objOptions.Language.Measurement_Maximum.ToString() + ":"
            .PropertyName = "Measurement_Maximum"
            .Top = columnY + 3
            .Left = rightX - startX
        End With

        '---------------------------------------------------------------------------------------------------------------------
    End Sub
    ''' <summary>
    ''' Lays out a single column of caption-over-combo pairs. External settings come first (tooth
    ''' thickness, major diameter, minor diameter), then internal settings (space width, major
    ''' diameter, minor diameter). Unlike the inspection page, captions sit above their controls:
    ''' columnY advances by columnSpacingLabel after a caption, and by columnSpacingY plus 5 after a
    ''' combo. The combos are not created here; they are repositioned, refilled and bound on each
    ''' call.
    ''' </summary>
    Public Sub CreateControlsSplinesExpOptions()
        Dim startX As Short = 170
        ' The control column is at rightX - startX, which is the form width entry plus 20. For
        ' example, if intFormWidthSplineOptions(1) were 300, rightX is 490 and every caption and
        ' combo starts at x = 320.
        Dim rightX As Short = intFormWidthSplineOptions(1) + startX + 20

        '---------------------------------------------------------------------------------------------------------------------
        ' Adding Controls for EXPERT Mode for External options
        columnY = 60

        ' columnY starts at 60 and then advances one row before the first heading is placed. The
        ' heading therefore lands at 60 + columnSpacingY.
        columnY += columnSpacingY

        Dim objLabelSPLINE_EXTERNAL As New LabelKC
        colSplinesExpOptions.Add(objLabelSPLINE_EXTERNAL)
        With objLabelSPLINE_EXTERNAL
            .Text = objOptions.Language.External_Spline_Settings.ToString()
            .PropertyName = "External_Spline_Settings"
            ' Adding defaultWidth * 1.5, which is half of the combo width defaultWidth * 3,
            ' centers the heading over the middle of the combo column. For example, with
            ' defaultWidth 80 the combo is 240 wide and the heading sits 120 right of the column
            ' start.
            .Left = rightX - startX + defaultWidth * 1.5
            .Top = columnY
            .Text_Alignment = TextAlignment.Center
            .FontSize = 14
        End With
        columnY += columnSpacingY

        Dim objLabelSPLINE_EXTERNAL_TOOTH_THICKNESS As New LabelKC
        colSplinesExpOptions.Add(objLabelSPLINE_EXTERNAL_TOOTH_THICKNESS)
        With objLabelSPLINE_EXTERNAL_TOOTH_THICKNESS
            .Text = objOptions.Language.Tooth_Thickness.ToString() + ":"
            .PropertyName = "Tooth_Thickness"
            .Left = rightX - startX
            .Top = columnY
            .Text_Alignment = TextAlignment.Left
        End With
        ' The columnSpacingLabel step puts the combo directly below its caption at the same Left,
        ' instead of beside it as on the inspection page.
        columnY += columnSpacingLabel

        colSplinesExpOptions.Add(cboSplineToothThickness)
        With cboSplineToothThickness
            .Left = rightX - startX
            .Top = columnY
            .Width = defaultWidth * 3
            .Height = defaultHeight
            ' Items.Clear runs before filling because this combo instance is not created here.
            ' Without it, a second call would list each enum value twice.
            .Items.Clear()
            ' Enum.GetValues returns the Options.MMCext members ordered by their underlying
            ' values. Each member is added as an enum value rather than a string, so the selected
            ' item is an Options.MMCext.
            For Each t As Object In System.Enum.GetValues(GetType(Options.MMCext))
                .Items.Add(t)
            Next

            ' Binds the choice to Component_Creation_External_Tooth_Thickness on objOptions, the
            ' same object the captions take their Language text from.
            .Components.Add(objOptions)
            .PropertyName = "Component_Creation_External_Tooth_Thickness"

            .FontStyle = FontStyle.Regular
            .FontSize = 10
        End With

        columnY += columnSpacingY

        ' The extra 5 units separate one caption-and-combo pair from the next.
        columnY += 5

        Dim objLabelSPLINE_EXTERNAL_MAJOR_DIAMETER As New LabelKC
        colSplinesExpOptions.Add(objLabelSPLINE_EXTERNAL_MAJOR_DIAMETER)
        With objLabelSPLINE_EXTERNAL_MAJOR_DIAMETER
            .Text = objOptions.Language.Major_Diameter.ToString() + ":"
            .PropertyName = "Major_Diameter"
            .Left = rightX - startX
            .Top = columnY
            .Text_Alignment = TextAlignment.Left
        End With
        columnY += columnSpacingLabel

        colSplinesExpOptions.Add(cboMajorDiameterEXT)
        With cboMajorDiameterEXT
            .Left = rightX - startX
            .Top = columnY
            .Width = defaultWidth * 3
            .Height = defaultHeight
            .Items.Clear()
            ' Major diameter uses Options.MMCmajorDia for both the external and the internal
            ' combo. The two differ only in their PropertyName suffix, _Ext or _Int.
            For Each t As Object In System.Enum.GetValues(GetType(Options.MMCmajorDia))
                .Items.Add(t)
            Next

            .Components.Add(objOptions)
            .PropertyName = "Component_Creation_Major_Diameter_Ext"

            .FontStyle = FontStyle.Regular
            .FontSize = 10
        End With

        columnY += columnSpacingY

        columnY += 5

        Dim objLabelSPLINE_EXTERNAL_MINOR_DIAMETER As New LabelKC
        colSplinesExpOptions.Add(objLabelSPLINE_EXTERNAL_MINOR_DIAMETER)
        With objLabelSPLINE_EXTERNAL_MINOR_DIAMETER
            .Text = objOptions.Language.Minor_Diameter.ToString() + ":"
            .PropertyName = "Minor_Diameter"
            .Left = rightX - startX
            .Top = columnY
            .Text_Alignment = TextAlignment.Left
        End With
        columnY += columnSpacingLabel

        colSplinesExpOptions.Add(cboMinorDiameterEXT)
        With cboMinorDiameterEXT
            .Left = rightX - startX
            .Top = columnY
            .Width = defaultWidth * 3
            .Height = defaultHeight
            .Items.Clear()
            ' Minor diameter likewise shares Options.MMCminorDia between both sides and is bound
            ' to Component_Creation_Minor_Diameter_Ext here.
            For Each t As Object In System.Enum.GetValues(GetType(Options.MMCminorDia))
                .Items.Add(t)
            Next

            .Components.Add(objOptions)
            .PropertyName = "Component_Creation_Minor_Diameter_Ext"

            .FontStyle = FontStyle.Regular
            .FontSize = 10
        End With

        columnY += columnSpacingY

        'Blank spacing Label above INTERNAL settings Label
        columnY += columnSpacingY

        ' The internal heading uses the same centered x as the external heading, so both titles
        ' line up over the combo column.
        Dim objLabelSPLINE_INTERNAL As New LabelKC
        colSplinesExpOptions.Add(objLabelSPLINE_INTERNAL)
        With objLabelSPLINE_INTERNAL
            .Text = objOptions.Language.Internal_Spline_Settings.ToString() + ":"
            .PropertyName = "Internal_Spline_Settings"
            .Left = rightX - startX + defaultWidth * 1.5
            .Top = columnY
            .Text_Alignment = TextAlignment.Center
            .FontSize = 14
        End With
        columnY += columnSpacingY

        Dim objLabelSPLINE_INTERNAL_SPACE_WIDTH As New LabelKC
        colSplinesExpOptions.Add(objLabelSPLINE_INTERNAL_SPACE_WIDTH)
        With objLabelSPLINE_INTERNAL_SPACE_WIDTH
            .Text = objOptions.Language.Space_Width.ToString() + ":"
            .PropertyName = "Space_Width"
            .Left = rightX - startX
            .Top = columnY
            .Text_Alignment = TextAlignment.Left
        End With
        columnY += columnSpacingLabel

        ' The internal side offers a space-width choice from Options.MMCint in the slot where the
        ' external side offers tooth thickness. It is filled, cleared and bound the same way as
        ' the combos.
        colSplinesExpOptions.Add(txtSplineSpaceWidth)
        With txtSplineSpaceWidth
            .Left = rightX - startX
            .Top = columnY
            .Width = defaultWidth * 3
            .Height = defaultHeight
            .Items.Clear()
            For Each t As Object In System.Enum.GetValues(GetType(Options.MMCint))
                .Items.Add(t)
            Next

            .Components.Add(objOptions)
            .PropertyName = "Component_Creation_Internal_Space_Width"

            .FontStyle = FontStyle.Regular
            .FontSize = 10
        End With

        columnY += columnSpacingY

        columnY += 5

        Dim objLabelSPLINE_INTERNAL_MAJOR_DIAMETER As New LabelKC
        colSplinesExpOptions.Add(objLabelSPLINE_INTERNAL_MAJOR_DIAMETER)
        With objLabelSPLINE_INTERNAL_MAJOR_DIAMETER
            .Text = objOptions.Language.Major_Diameter.ToString() + ":"
            .PropertyName = "Major_Diameter"
            .Left = rightX - startX
            .Top = columnY
            .Text_Alignment = TextAlignment.Left
        End With
        columnY += columnSpacingLabel

        ' The internal major diameter combo repeats the external pattern, bound to
        ' Component_Creation_Major_Diameter_Int.
        colSplinesExpOptions.Add(cboMajorDiameterINT)
        With cboMajorDiameterINT
            .Left = rightX - startX
            .Top = columnY
            .Width = defaultWidth * 3
            .Height = defaultHeight
            .Items.Clear()
            For Each t As Object In System.Enum.GetValues(GetType(Options.MMCmajorDia))
                .Items.Add(t)
            Next

            .Components.Add(objOptions)
            .PropertyName = "Component_Creation_Major_Diameter_Int"

            .FontStyle = FontStyle.Regular
            .FontSize = 10
        End With

        columnY += columnSpacingY

        columnY += 5

        Dim objLabelSPLINE_INTERNAL_MINOR_DIAMETER As New LabelKC
        colSplinesExpOptions.Add(objLabelSPLINE_INTERNAL_MINOR_DIAMETER)
        With objLabelSPLINE_INTERNAL_MINOR_DIAMETER
            .Text = objOptions.Language.Minor_Diameter.ToString() + ":"
            .PropertyName = "Minor_Diameter"
            .Left = rightX - startX
            .Top = columnY
            .Text_Alignment = TextAlignment.Left
        End With
        columnY += columnSpacingLabel

        colSplinesExpOptions.Add(cboMinorDiameterINT)
        ' The last combo on the page, bound to Component_Creation_Minor_Diameter_Int. columnY is
        ' not advanced afterwards. Both methods here reset columnY on entry, so this leftover
        ' value does not shift either page.
        With cboMinorDiameterINT
            .Left = rightX - startX
            .Top = columnY
            .Width = defaultWidth * 3
            .Height = defaultHeight
            .Items.Clear()
            For Each t As Object In System.Enum.GetValues(GetType(Options.MMCminorDia))
                .Items.Add(t)
            Next

            .Components.Add(objOptions)
            .PropertyName = "Component_Creation_Minor_Diameter_Int"

            .FontStyle = FontStyle.Regular
            .FontSize = 10
        End With

        '---------------------------------------------------------------------------------------------------------------------
    End Sub
End Module
