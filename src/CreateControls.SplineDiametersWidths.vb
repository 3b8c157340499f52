' Builds the labels and text boxes for three spline measurement panels: diameters, external tooth
' tip radius, and space width paired with tooth thickness. Each sub puts its controls in its own
' collection (colSplinesExpDiameters, colSplinesExpToothTipRadius, colSplinesExpWidths). It lays
' them out on a grid whose rows come from the shared module-level columnY, which each sub resets
' to 80 and then advances by columnSpacingY. Boxes in the internal column get objSplineINT in
' Components and boxes in the external column get objSplineEXT, and every box carries a
' PropertyName naming its measurement. Row captions sit to the left of the internal column, in a
' band labelSpace wide.
Imports GearTrax.DefaultGTX

Partial Module CreateControls


  ' Measurement control creation. Uses columns for Internal and External (Male and Female), with
  ' one control in each column that is to be paired side by side in the column grouping.

  Public Sub CreateControlsSplinesExpDiameters()

    ' Column Labels
    Dim lblColumnSplineDiameters As New LabelKC

    ' The title label goes into the collection before its properties are set. The collection holds
    ' the reference, so the assignments below still reach the stored label.
    colSplinesExpDiameters.Add(lblColumnSplineDiameters)

    lblColumnSplineDiameters.Text = objOptions.Language.Spline_Diameters.ToString
    lblColumnSplineDiameters.PropertyName = "Spline_Diameters"
    ' Centres the title on the midpoint between the first two intFormWidthSplineDiameter entries,
    ' shifted 10 left. For example, entries 20 and 420 give 20 + (420 - 20) / 2 - 10 = 210. The /
    ' operator yields a Double, which is converted when it is assigned to Left.
    lblColumnSplineDiameters.Left = intFormWidthSplineDiameter(1) + (intFormWidthSplineDiameter(2) - intFormWidthSplineDiameter(1)) / 2 - 10
    lblColumnSplineDiameters.Top = 40
    lblColumnSplineDiameters.FontSize = 16
    lblColumnSplineDiameters.Text_Alignment = TextAlignment.Center
    ' Of all the labels this sub builds, only the title has VisibleEnabledOnExpandedOnly set.
    lblColumnSplineDiameters.VisibleEnabledOnExpandedOnly = True

    ' Width reserved for row captions. internalX is moved right by this amount and each row
    ' caption is placed back at internalX - labelSpace, so captions start exactly at
    ' intFormWidthSplineDiameter(1).
    Dim labelSpace As Short = 120

    ' X pos values for measurement columns
    Dim internalX As Short = (intFormWidthSplineDiameter(1) + labelSpace)
    ' Worked example: with intFormWidthSplineDiameter(1) = 20, internalX is 140 and externalX is
    ' 140 + columnSpacingX. Both columns use defaultWidth, so the paired boxes overlap unless
    ' columnSpacingX is at least defaultWidth.
    Dim externalX As Short = (internalX + columnSpacingX)

    ' Spline Diameter Major Max
    columnY = 80
    ' Set up our column labels
    ' Internal
    Dim lblColumnInternal As New LabelKC
    With lblColumnInternal
      colSplinesExpDiameters.Add(lblColumnInternal)
      .Text = objOptions.Language.INTERNAL.ToString()
      .PropertyName = "INTERNAL"
      ' Puts the header's left edge at the horizontal middle of the internal box column below,
      ' which is defaultWidth / 2 to the right of internalX.
      .Left = internalX + defaultWidth / 2
      .Top = columnY
      .FontSize = 14
      .Text_Alignment = TextAlignment.Center
    End With

    ' External
    Dim lblColumnExternal As New LabelKC
    With lblColumnExternal
      colSplinesExpDiameters.Add(lblColumnExternal)
      .Text = objOptions.Language.EXTERNAL.ToString()
      .PropertyName = "EXTERNAL"
      .FontSize = 14
      .Left = externalX + defaultWidth / 2
      .Top = columnY
      .Text_Alignment = TextAlignment.Center
    End With

    ' Spline Diameter Major Max
    columnY += columnSpacingY


    ' Spline Diameter Major Maximum
    ' Internal
    With txtSplineDiameterMajorMaximumINT
      ' txtSplineDiameterMajorMaximumINT is a module-level field, not created here, so it must
      ' already be assigned when this sub runs because its properties are set through With.
      ' Running the sub again repeats the Add calls on the same box.
      colSplinesExpDiameters.Add(txtSplineDiameterMajorMaximumINT)
      .IsReadOnly = True
      .Text = ""
      .Top = columnY
      .Left = internalX
      .Width = defaultWidth
      .Height = defaultHeight
      ' The internal box takes objSplineINT and the external box in the same row takes
      ' objSplineEXT. The pair shares the PropertyName Diameter_Major_Maximum, so the two boxes
      ' differ only in Left and in which component is added.
      .Components.Add(objSplineINT)
      .PropertyName = "Diameter_Major_Maximum"
    End With
    ' Label for Spline Diameter Major Maximum
    Dim lblSplineDiameterMajorMaximum As New LabelKC
    colSplinesExpDiameters.Add(lblSplineDiameterMajorMaximum)
    ' The caption text comes from objOptions.Language with a colon appended, while PropertyName
    ' holds the bare language member name.
    lblSplineDiameterMajorMaximum.Text = objOptions.Language.Major_Maximum.ToString() & ":"
    lblSplineDiameterMajorMaximum.PropertyName = "Major_Maximum"
    ' Captions sit 3 below the top of the boxes they describe and use the same columnY.
    lblSplineDiameterMajorMaximum.Top = columnY + 3
    lblSplineDiameterMajorMaximum.Left = internalX - labelSpace

    ' External
    With txtSplineDiameterMajorMaximumEXT
      colSplinesExpDiameters.Add(txtSplineDiameterMajorMaximumEXT)
      .IsReadOnly = True
      .Text = ""
      .Top = columnY
      .Left = externalX
      .Width = defaultWidth
      .Height = defaultHeight
      .Components.Add(objSplineEXT)
      .PropertyName = "Diameter_Major_Maximum"
    End With
    ' Spline Diameter Major Min
    columnY += columnSpacingY

    ' Spline Diameter Major Minimum
    columnY += columnSpacingY

    ' Internal
    With txtSplineDiameterMajorMinimumINT
      ' After the first row, each row advances columnY by two columnSpacingY steps, which leaves
      ' an empty row between measurements. Starting from the headers at 80, this row lands at 80 +
      ' 3 × columnSpacingY.
      colSplinesExpDiameters.Add(txtSplineDiameterMajorMinimumINT)
      .IsReadOnly = True
      .Text = ""
      .Top = columnY
      .Left = internalX
      .Width = defaultWidth
      .Height = defaultHeight
      .Components.Add(objSplineINT)
      .PropertyName = "Diameter_Major_Minimum"
    End With
    ' Label for Spline Diameter Major Minimum
    Dim lblSplineDiameterMajorMinimum As New LabelKC
    colSplinesExpDiameters.Add(lblSplineDiameterMajorMinimum)
    lblSplineDiameterMajorMinimum.Text = objOptions.Language.Major_Minimum.ToString() & ":"
    lblSplineDiameterMajorMinimum.PropertyName = "Major_Minimum"
    lblSplineDiameterMajorMinimum.Top = columnY + 3
    lblSplineDiameterMajorMinimum.Left = internalX - labelSpace

    ' External
    With txtSplineDiameterMajorMinimumEXT
      colSplinesExpDiameters.Add(txtSplineDiameterMajorMinimumEXT)
      .IsReadOnly = True
      .Text = ""
      .Top = columnY
      .Left = externalX
      .Width = defaultWidth
      .Height = defaultHeight
      .Components.Add(objSplineEXT)
      .PropertyName = "Diameter_Major_Minimum"
    End With

    ' Spline Diameter Minor Max
    columnY += columnSpacingY

    ' Spline Diameter Minor Maximum
    columnY += columnSpacingY

    ' Internal
    With txtSplineDiameterMinorMaximumINT
      ' Minor maximum row lands at 80 + 5 × columnSpacingY.
      colSplinesExpDiameters.Add(txtSplineDiameterMinorMaximumINT)
      .IsReadOnly = True
      .Text = ""
      .Top = columnY
      .Left = internalX
      .Width = defaultWidth
      .Height = defaultHeight
      .Components.Add(objSplineINT)
      .PropertyName = "Diameter_Minor_Maximum"
    End With
    ' Label for Spline Diameter Minor Maximum
    Dim lblSplineDiameterMinorMaximum As New LabelKC
    colSplinesExpDiameters.Add(lblSplineDiameterMinorMaximum)
    lblSplineDiameterMinorMaximum.Text = objOptions.Language.Minor_Maximum.ToString() & ":"
    lblSplineDiameterMinorMaximum.PropertyName = "Minor_Maximum"
    lblSplineDiameterMinorMaximum.Top = columnY + 3
    lblSplineDiameterMinorMaximum.Left = internalX - labelSpace

    ' External
    With txtSplineDiameterMinorMaximumEXT
      colSplinesExpDiameters.Add(txtSplineDiameterMinorMaximumEXT)
      .IsReadOnly = True
      .Text = ""
      .Top = columnY
      .Left = externalX
      .Width = defaultWidth
      .Height = defaultHeight
      .Components.Add(objSplineEXT)
      .PropertyName = "Diameter_Minor_Maximum"

    End With
    ' Spline Diameter Minor Min
    columnY += columnSpacingY

    ' Spline Diameter Minor Minimum
    columnY += columnSpacingY

    ' Internal
    With txtSplineDiameterMinorMinimumINT
      ' Last diameter row, at 80 + 7 × columnSpacingY.
      colSplinesExpDiameters.Add(txtSplineDiameterMinorMinimumINT)
      .IsReadOnly = True
      .Text = ""
      .Top = columnY
      .Left = internalX
      .Width = defaultWidth
      .Height = defaultHeight
      .Components.Add(objSplineINT)
      .PropertyName = "Diameter_Minor_Minimum"
    End With
    ' Label for Spline Diameter Minor Minimum
    Dim lblSplineDiameterMinorMinimum As New LabelKC
    colSplinesExpDiameters.Add(lblSplineDiameterMinorMinimum)
    lblSplineDiameterMinorMinimum.Text = objOptions.Language.Minor_Minimum.ToString() & ":"
    lblSplineDiameterMinorMinimum.PropertyName = "Minor_Minimum"
    lblSplineDiameterMinorMinimum.Top = columnY + 3
    lblSplineDiameterMinorMinimum.Left = internalX - labelSpace

    ' External
    With txtSplineDiameterMinorMinimumEXT
      colSplinesExpDiameters.Add(txtSplineDiameterMinorMinimumEXT)
      .IsReadOnly = True
      .Text = ""
      .Top = columnY
      .Left = externalX
      .Width = defaultWidth
      .Height = defaultHeight
      .Components.Add(objSplineEXT)
      .PropertyName = "Diameter_Minor_Minimum"

    End With

    ' Because columnY is shared module state, it leaves this sub one step below the last row, at
    ' 80 + 8 × columnSpacingY.
    columnY += columnSpacingY

  End Sub

  ''' <summary>
  ''' Builds a one-column panel with only an External header and a single tip radius box tied to
  ''' objSplineEXT, with no internal counterpart. Unlike the other two subs it does not advance
  ''' columnY after its row, so columnY ends at 80 + columnSpacingY.
  ''' </summary>
  Public Sub CreateControlsSplineEXTTipRadius()
    ' Column Labels
    Dim lblColumnSplineToothTipRadius As New LabelKC

    colSplinesExpToothTipRadius.Add(lblColumnSplineToothTipRadius)

    lblColumnSplineToothTipRadius.Text = objOptions.Language.Tooth_Tip_Radius.ToString
    lblColumnSplineToothTipRadius.PropertyName = "Tooth_Tip_Radius"
    ' Uses the same title centring formula and intFormWidthSplineDiameter entries as the diameters
    ' panel, so the titles of these panels get the same Left.
    lblColumnSplineToothTipRadius.Left = intFormWidthSplineDiameter(1) + (intFormWidthSplineDiameter(2) - intFormWidthSplineDiameter(1)) / 2 - 10
    lblColumnSplineToothTipRadius.Top = 40
    lblColumnSplineToothTipRadius.FontSize = 16
    lblColumnSplineToothTipRadius.Text_Alignment = TextAlignment.Center
    lblColumnSplineToothTipRadius.VisibleEnabledOnExpandedOnly = True

    Dim labelSpace As Short = 120

    ' X pos values for measurement columns
    Dim internalX As Short = (intFormWidthSplineDiameter(1) + labelSpace)
    ' internalX is still computed although this panel has no internal box. It fixes the caption
    ' position at internalX - labelSpace and is the base for externalX.
    Dim externalX As Short = (internalX + columnSpacingX)

    ' External
    columnY = 80
    ' Only the External header is built, so the external box keeps the same column position it has
    ' in the other panels.
    Dim lblColumnExternal As New LabelKC
    With lblColumnExternal
      colSplinesExpToothTipRadius.Add(lblColumnExternal)
      .Text = objOptions.Language.EXTERNAL.ToString()
      .PropertyName = "EXTERNAL"
      .FontSize = 14
      .Left = externalX + defaultWidth / 2
      .Top = columnY
      .Text_Alignment = TextAlignment.Center
    End With

    ' Tooth Tip Radius
    columnY += columnSpacingY - 0

    ' Label
    Dim lblToothTipRadius As New LabelKC
    colSplinesExpToothTipRadius.Add(lblToothTipRadius)
    lblToothTipRadius.Text = objOptions.Language.Tooth_Tip_Radius.ToString() & ":"
    lblToothTipRadius.PropertyName = "Tooth_Tip_Radius"
    ' The caption reuses the Tooth_Tip_Radius language entry that the title also uses, here with a
    ' colon added.
    lblToothTipRadius.Top = columnY + 3
    lblToothTipRadius.Left = internalX - labelSpace

    ' Txt
    Dim txtToothTipRadius As New TextBoxKC
    ' txtToothTipRadius is local, so the only reference this code keeps to it is the one in
    ' colSplinesExpToothTipRadius.
    colSplinesExpToothTipRadius.Add(txtToothTipRadius)
    ' This is the only box in these three subs that is left editable and marked IsPROFeature;
    ' every other box is set read-only.
    txtToothTipRadius.IsReadOnly = False
    txtToothTipRadius.IsPROFeature = True
    txtToothTipRadius.Text = ""
    txtToothTipRadius.Top = columnY
    txtToothTipRadius.Left = externalX
    txtToothTipRadius.Width = defaultWidth
    txtToothTipRadius.Height = defaultHeight
    With txtToothTipRadius
      .Components.Add(objSplineEXT)
      .PropertyName = "Tooth_Tip_Radius"
    End With

  End Sub
  ''' <summary>
  ''' Builds the widths panel with five rows, from Basic to Effective Minimum. Each row pairs an
  ''' internal space width box on objSplineINT with an external tooth thickness box on objSplineEXT.
  ''' </summary>
  Public Sub CreateControlsSplinesExpWidths()

    ' Column Labels
    Dim lblColumnSplineTeethWidths As New LabelKC

    colSplinesExpWidths.Add(lblColumnSplineTeethWidths)

    lblColumnSplineTeethWidths.Text = objOptions.Language.Space_Width_and_Tooth_Thickness.ToString
    lblColumnSplineTeethWidths.PropertyName = "Space_Width_and_Tooth_Thickness"
    ' Uses the same title centring as the other two panels, so all three titles get the same Left.
    lblColumnSplineTeethWidths.Left = intFormWidthSplineDiameter(1) + (intFormWidthSplineDiameter(2) - intFormWidthSplineDiameter(1)) / 2 - 10
    lblColumnSplineTeethWidths.Top = 40
    lblColumnSplineTeethWidths.FontSize = 16
    lblColumnSplineTeethWidths.Text_Alignment = TextAlignment.Center
    lblColumnSplineTeethWidths.VisibleEnabledOnExpandedOnly = True

    Dim labelSpace As Short = 120

    ' X pos values for measurement columns
    Dim internalX As Short = (intFormWidthSplineDiameter(1) + labelSpace)
    Dim externalX As Short = (internalX + columnSpacingX)

    ' Resets the shared row position so this panel's header row starts at 80, whatever an earlier
    ' sub left in columnY.
    columnY = 80
    ' Set up our column labels
    ' Internal
    Dim lblColumnInternal As New LabelKC
    With lblColumnInternal
      colSplinesExpWidths.Add(lblColumnInternal)
      ' Column headers in this panel carry a trailing colon, unlike the headers in the diameters
      ' panel.
      .Text = objOptions.Language.INTERNAL.ToString() & ":"
      .PropertyName = "INTERNAL"
      .FontSize = 14
      .Left = internalX + defaultWidth / 2
      .Top = columnY
      .Text_Alignment = TextAlignment.Center
    End With

    ' External
    Dim lblColumnExternal As New LabelKC
    With lblColumnExternal
      colSplinesExpWidths.Add(lblColumnExternal)
      .Text = objOptions.Language.EXTERNAL.ToString() & ":"
      .PropertyName = "EXTERNAL"
      .FontSize = 14
      .Left = externalX + defaultWidth / 2
      .Top = columnY
      .Text_Alignment = TextAlignment.Center
    End With

    ' Basic
    columnY += columnSpacingY

    ' Internal
    Dim txtSpaceWidthBasic As New TextBoxKC
    ' txtSpaceWidthBasic and txtToothThicknessBasic are locals, unlike the module-level boxes in
    ' the other rows, so the collection holds the only reference this code keeps to them.
    colSplinesExpWidths.Add(txtSpaceWidthBasic)
    txtSpaceWidthBasic.IsReadOnly = True
    txtSpaceWidthBasic.Text = ""
    txtSpaceWidthBasic.Top = columnY
    txtSpaceWidthBasic.Left = internalX
    txtSpaceWidthBasic.Width = defaultWidth
    txtSpaceWidthBasic.Height = defaultHeight
    With txtSpaceWidthBasic
      .Components.Add(objSplineINT)
      .PropertyName = "Space_Width_Basic"

    End With

    ' Label for Basic
    Dim lblBasic As New LabelKC
    colSplinesExpWidths.Add(lblBasic)
    lblBasic.Text = objOptions.Language.Basic.ToString() & ":"
    lblBasic.PropertyName = "Basic"
    lblBasic.Top = columnY + 3
    lblBasic.Left = internalX - labelSpace

    ' External
    Dim txtToothThicknessBasic As New TextBoxKC
    colSplinesExpWidths.Add(txtToothThicknessBasic)
    txtToothThicknessBasic.IsReadOnly = True
    txtToothThicknessBasic.Text = ""
    txtToothThicknessBasic.Top = columnY
    txtToothThicknessBasic.Left = externalX
    txtToothThicknessBasic.Width = defaultWidth
    txtToothThicknessBasic.Height = defaultHeight
    With txtToothThicknessBasic
      .Components.Add(objSplineEXT)
      ' In this panel the paired boxes have different PropertyName values, Space_Width_* on the
      ' internal side and Tooth_Thickness_* on the external side. Rows therefore pair the two
      ' measurements rather than one measurement split by column.
      .PropertyName = "Tooth_Thickness_Basic"
    End With

    ' Actual Maximum
    columnY += columnSpacingY

    ' Space Width Maximum
    columnY += columnSpacingY

    ' Internal
    With txtSplineSpaceWidthActualMaximumINT
      ' After the Basic row at 80 + columnSpacingY, the double step puts Actual Maximum at 80 + 3
      ' × columnSpacingY.
      colSplinesExpWidths.Add(txtSplineSpaceWidthActualMaximumINT)
      .IsReadOnly = True
      .Text = ""
      .Top = columnY
      .Left = internalX
      .Width = defaultWidth
      .Height = defaultHeight
      .Components.Add(objSplineINT)
      .PropertyName = "Space_Width_Actual_Maximum"

    End With

    ' Label for Space Width Maximum
    Dim lblSpaceWidthMaximum As New LabelKC
    colSplinesExpWidths.Add(lblSpaceWidthMaximum)
    lblSpaceWidthMaximum.Text = objOptions.Language.Actual_Maximum.ToString() & ":"
    lblSpaceWidthMaximum.PropertyName = "Actual_Maximum"
    lblSpaceWidthMaximum.Top = columnY + 3
    lblSpaceWidthMaximum.Left = internalX - labelSpace

    ' External
    With txtSplineSpaceWidthActualMaximumEXT
      colSplinesExpWidths.Add(txtSplineSpaceWidthActualMaximumEXT)
      .IsReadOnly = True
      .Text = ""
      .Top = columnY
      .Left = externalX
      .Width = defaultWidth
      .Height = defaultHeight
      .Components.Add(objSplineEXT)
      ' The external box in the Actual Maximum row reports tooth thickness, though its field name
      ' says space width.
      .PropertyName = "Tooth_Thickness_Actual_Maximum"
    End With

    ' Actual Minimum
    columnY += columnSpacingY
    ' The second step of the usual two-step advance puts Actual Minimum at 80 + 5 ×
    ' columnSpacingY.
    columnY += columnSpacingY
    ' Internal
    With txtSplineSpaceWidthActualMinimumINT
      colSplinesExpWidths.Add(txtSplineSpaceWidthActualMinimumINT)
      .IsReadOnly = True
      .Text = ""
      .Top = columnY
      .Left = internalX
      .Width = defaultWidth
      .Height = defaultHeight
      .Components.Add(objSplineINT)
      ' Same pairing as the rows above: objSplineINT on the internal box and objSplineEXT on the
      ' external box at the same Top.
      .PropertyName = "Space_Width_Actual_Minimum"

    End With

    ' Label for Actual Minimum
    Dim lblActualMinimum As New LabelKC
    colSplinesExpWidths.Add(lblActualMinimum)
    lblActualMinimum.Text = objOptions.Language.Actual_Minimum.ToString() & ":"
    lblActualMinimum.PropertyName = "Actual_Minimum"
    lblActualMinimum.Top = columnY + 3
    lblActualMinimum.Left = internalX - labelSpace

    ' External
    With txtSplineSpaceWidthActualMinimumEXT
      colSplinesExpWidths.Add(txtSplineSpaceWidthActualMinimumEXT)
      .IsReadOnly = True
      .Text = ""
      .Top = columnY
      .Left = externalX
      .Width = defaultWidth
      .Height = defaultHeight
      .Components.Add(objSplineEXT)
      .PropertyName = "Tooth_Thickness_Actual_Minimum"

    End With

    ' Effective Maximum
    columnY += columnSpacingY
    ' Effective Maximum lands at 80 + 7 × columnSpacingY.
    columnY += columnSpacingY
    ' Internal
    With txtSplineSpaceWidthEffectiveMaximumINT
      colSplinesExpWidths.Add(txtSplineSpaceWidthEffectiveMaximumINT)
      .IsReadOnly = True
      .Text = ""
      .Top = columnY
      .Left = internalX
      .Width = defaultWidth
      .Height = defaultHeight
      .Components.Add(objSplineINT)
      .PropertyName = "Space_Width_Effective_Maximum"

    End With

    ' Label for Effective Maximum
    Dim lblEffectiveMaximum As New LabelKC
    colSplinesExpWidths.Add(lblEffectiveMaximum)
    lblEffectiveMaximum.Text = objOptions.Language.Effective_Maximum.ToString() & ":"
    lblEffectiveMaximum.PropertyName = "Effective_Maximum"
    lblEffectiveMaximum.Top = columnY + 3
    lblEffectiveMaximum.Left = internalX - labelSpace

    ' External
    With txtSplineSpaceWidthEffectiveMaximumEXT
      colSplinesExpWidths.Add(txtSplineSpaceWidthEffectiveMaximumEXT)
      .IsReadOnly = True
      .Text = ""
      .Top = columnY
      .Left = externalX
      .Width = defaultWidth
      .Height = defaultHeight
      .Components.Add(objSplineEXT)
      .PropertyName = "Tooth_Thickness_Effective_Maximum"
    End With

    ' Effective Minimum
    columnY += columnSpacingY
    ' Effective Minimum is the last row, at 80 + 9 × columnSpacingY.
    columnY += columnSpacingY
    ' Internal
    With txtSplineSpaceWidthEffectiveMinimumINT
      colSplinesExpWidths.Add(txtSplineSpaceWidthEffectiveMinimumINT)
      .IsReadOnly = True
      .Text = ""
      .Top = columnY
      .Left = internalX
      .Width = defaultWidth
      .Height = defaultHeight
      .Components.Add(objSplineINT)
      ' Every read-only box here starts with empty Text, so the panel shows blanks until something
      ' outside these subs fills the boxes.
      .PropertyName = "Space_Width_Effective_Minimum"
    End With

    ' Label for Effective Minimum
    Dim lblEffectiveMinimum As New LabelKC
    colSplinesExpWidths.Add(lblEffectiveMinimum)
    lblEffectiveMinimum.Text = objOptions.Language.Effective_Minimum.ToString() & ":"
    lblEffectiveMinimum.PropertyName = "Effective_Minimum"
    lblEffectiveMinimum.Top = columnY + 3
    lblEffectiveMinimum.Left = internalX - labelSpace

    ' External
    With txtSplineSpaceWidthEffectiveMinimumEXT
      colSplinesExpWidths.Add(txtSplineSpaceWidthEffectiveMinimumEXT)
      .IsReadOnly = True
      .Text = ""
      .Top = columnY
      .Left = externalX
      .Width = defaultWidth
      .Height = defaultHeight
      .Components.Add(objSplineEXT)
      ' Like the other tooth thickness boxes, this external box goes into colSplinesExpWidths and
      ' is linked to objSplineEXT.
      .PropertyName = "Tooth_Thickness_Effective_Minimum"

    End With


    ' Returns with columnY at 80 + 10 × columnSpacingY, one step below the last row, in the shared
    ' module field.
    columnY += columnSpacingY
  End Sub
End Module
