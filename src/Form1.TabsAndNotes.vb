' Handles clicks on a TabsKC tab strip and keeps the active component's notes. A click either
' opens a yellow text box over a tab so its name can be edited, or selects a tab and swaps in the
' property layout that belongs to it. Both paths work out the tab number from the click's X
' position in the same way. Selecting a tab replaces the shared colExpandedCollection with what
' CopyCollection returns for that product and tab. Annotate tabs also show grdData, bound to the
' active component's Annotation and laid over one of the expanded property grids, while other tabs
' hide it or leave it alone.
Imports System.IO.Ports
Imports Microsoft.Win32
Imports System.ComponentModel
Imports VB = Microsoft.VisualBasic
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Drawing.Drawing2D

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles a click on a TabsKC strip. With blnEditLabel True it only opens the rename box and
    ''' leaves SelectedTab unchanged. Otherwise it picks the tab and reloads the layout, for the
    ''' product named by mtTabs.UniqueName. e.X is combined with the strip's Left, so both must be
    ''' measured in the same coordinate space.
    ''' </summary>
    Private Sub TabsKC_TabChanged(ByVal mtTabs As TabsKC, ByVal blnEditLabel As Boolean, ByVal e As System.Windows.Forms.MouseEventArgs)

        With mtTabs

            ' Rename path: works out which tab was hit and puts an editable text box over it,
            ' holding that tab's current name.
            If blnEditLabel = True Then
                ' Moves the click 32 pixels to the right relative to the strip's left edge. A
                ' click more than 32 pixels left of .Left gives zero or less and is ignored.
                Dim shtX As Short = e.X - .Left + 32

                If shtX > 0 Then

                    ' Scales the position to a tab count and adds 0.5. The Double result is then
                    ' rounded to the nearest Short, with ties going to even. Example with Width
                    ' 300 and 3 tabs: shtX 60 gives 0.6+0.5=1.1, so tab 1; shtX 100 gives 1.5,
                    ' which rounds to 2; shtX 280 gives 3.3, so tab 3; shtX 300 gives 3.5, which
                    ' rounds to 4.
                    Dim shtTabNumberToChange As Short = shtX / (.Width) * .colTabs.Count + 0.5
                    ' Drops any result outside 1..Count, such as the 4 from a click at the far
                    ' right edge, so colTabs.Item is never called with a bad index.
                    If shtTabNumberToChange > 0 And shtTabNumberToChange <= .colTabs.Count Then
                        ' Records which tab the text box is renaming, because the box itself only
                        ' holds the name text.
                        mtTabs.EditingTabNumber = shtTabNumberToChange

                        ' Fills the box with the tab's current name, then lays it out as a
                        ' 200-pixel-wide borderless single-line field. It is centred on the click
                        ' (Left is e.X minus half the width) at a fixed Top of 28.
                        Text1.Text = .colTabs.Item(shtTabNumberToChange).name
                        Text1.TextAlign = HorizontalAlignment.Center
                        Text1.Left = e.X - 100
                        Text1.Top = 28
                        Text1.Width = 200
                        Text1.Height = 20
                        Text1.ReadOnly = False
                        Text1.BackColor = Color.Yellow
                        Text1.Visible = True
                        Text1.Enabled = True
                        Text1.BorderStyle = BorderStyle.None
                        Text1.Multiline = False
                        ' Gives the box focus so typing goes straight into the name.
                        Text1.Focus()

                    End If
                End If

                If .UniqueName = "SplineInspect" Then

                ElseIf .UniqueName = "SpurCAD" Then

                ElseIf .UniqueName = "SpurSizing" Then
                Else
                    If .UniqueName = "SplineCAD" Then

                    End If
                End If
            Else

                ' Selection path: each product's strip has its own set of saved layouts per tab. A
                ' UniqueName that matches no Case leaves everything unchanged.
                Select Case .UniqueName

                    Case "SplineInspect"

                    Case "SpurCAD"
                        ' Same hit test as the rename path: a 32-pixel offset, then scaling by
                        ' Width and Count, plus 0.5 and rounding.
                        Dim shtX As Short = e.X - .Left + 32
                        If shtX > 0 Then
                            Dim shtTabNumberToChange As Short = shtX / (.Width) * .colTabs.Count + 0.5

                            If shtTabNumberToChange > 0 And shtTabNumberToChange <= .colTabs.Count Then

                                ' Marks the tab as selected before the layout for that tab is
                                ' loaded below.
                                mtTabs.SelectedTab = shtTabNumberToChange

                                Select Case shtTabNumberToChange
                                    Case 1

                                        ' Spur CAD tab: loads the CAD layout and hides and
                                        ' disables grdData. blnKeep_grdDataAlive is cleared to
                                        ' record that the grid is not in use.
                                        colExpandedCollection = CopyCollection(colSpurExpCAD)
                                        blnKeep_grdDataAlive = False
                                        grdData.Visible = False
                                        grdData.Enabled = False

                                    Case 2

                                        ' Spur Annotate tab: loads the annotate layout, then shows
                                        ' grdData over the second entry of that collection.
                                        colExpandedCollection = CopyCollection(colSpurExpAnnotate)

                                        ' Reads entry 2 with no count check, so the annotate
                                        ' collection must hold at least two entries here (the
                                        ' Cycloidal case checks this first).
                                        Dim objTextPropertiesName As PropertyGridKC = colExpandedCollection.Item(2)
                                        With grdData

                                            blnKeep_grdDataAlive = True
                                            .Visible = True
                                            .Enabled = True
                                            ' Points the grid at the active component's
                                            ' Annotation, so edits in it change that object
                                            ' directly.
                                            .SelectedObject = Default1.objActiveComponent.Annotation

                                            ' Takes the size and Top of that property grid, and
                                            ' sets Left 30 pixels further left, so grdData covers
                                            ' it.
                                            .Left = objTextPropertiesName.Left - 30
                                            .Top = objTextPropertiesName.Top
                                            .Width = objTextPropertiesName.Width
                                            .Height = objTextPropertiesName.Height

                                        End With

                                End Select
                            End If
                        End If

                    ' Spur sizing has three tabs: loading, bending and pitting. Only the
                    ' collection changes here, so grdData and blnKeep_grdDataAlive keep whatever
                    ' state they had before.
                    Case "SpurSizing"
                        Dim shtX As Short = e.X - .Left + 32
                        If shtX > 0 Then
                            Dim shtTabNumberToChange As Short = shtX / (.Width) * .colTabs.Count + 0.5

                            If shtTabNumberToChange > 0 And shtTabNumberToChange <= .colTabs.Count Then

                                mtTabs.SelectedTab = shtTabNumberToChange

                                Select Case shtTabNumberToChange
                                    Case 1
                                        colExpandedCollection = CopyCollection(colSpurExpSizingLoading)

                                    Case 2
                                        colExpandedCollection = CopyCollection(colSpurExpSizingBending)
                                    Case 3
                                        colExpandedCollection = CopyCollection(colSpurExpSizingPitting)

                                End Select
                            End If
                        End If

                    ' Bevel strip: tab 1 loads the CAD layout and hides the grid; tab 2 loads the
                    ' annotate layout and shows the Annotation grid. This is the same pattern as
                    ' Spur.
                    Case "BevelCAD"
                        Dim shtX As Short = e.X - .Left + 32
                        If shtX > 0 Then
                            Dim shtTabNumberToChange As Short = shtX / (.Width) * .colTabs.Count + 0.5

                            If shtTabNumberToChange > 0 And shtTabNumberToChange <= .colTabs.Count Then

                                mtTabs.SelectedTab = shtTabNumberToChange

                                Select Case shtTabNumberToChange

                                    Case 1
                                        colExpandedCollection = CopyCollection(colBevelExpCAD)
                                        blnKeep_grdDataAlive = False
                                        grdData.Visible = False
                                        grdData.Enabled = False
                                    Case 2

                                        colExpandedCollection = CopyCollection(colBevelExpAnnotate)

                                        ' Entry 2 of the bevel annotate collection sets where
                                        ' grdData goes; there is no count check here either.
                                        Dim objTextPropertiesNumber As PropertyGridKC = colExpandedCollection.Item(2)

                                        With grdData
                                            .Visible = True
                                            .Enabled = True
                                            blnKeep_grdDataAlive = True
                                            .SelectedObject = Default1.objActiveComponent.Annotation

                                            .Left = objTextPropertiesNumber.Left - 30
                                            .Top = objTextPropertiesNumber.Top
                                            .Width = objTextPropertiesNumber.Width
                                            .Height = objTextPropertiesNumber.Height

                                        End With
                                End Select
                            End If
                        End If
                    ' Spline strip has three tabs. Tabs 1 and 3 hide the grid, and tab 2 shows it
                    ' over the annotate layout.
                    Case "SplineCAD"
                        Dim shtX As Short = e.X - .Left + 32
                        If shtX > 0 Then
                            Dim shtTabNumberToChange As Short = shtX / (.Width) * .colTabs.Count + 0.5

                            If shtTabNumberToChange > 0 And shtTabNumberToChange <= .colTabs.Count Then

                                mtTabs.SelectedTab = shtTabNumberToChange

                                Select Case shtTabNumberToChange

                                    Case 1
                                        colExpandedCollection = CopyCollection(colSplinesExpCAD)
                                        blnKeep_grdDataAlive = False
                                        grdData.Visible = False
                                        grdData.Enabled = False
                                    Case 2
                                        colExpandedCollection = CopyCollection(colSplinesExpAnnotate)

                                        ' Positions the grid over entry 2 of the spline annotate
                                        ' collection, which must hold at least two entries.
                                        Dim objTextPropertiesNumber As PropertyGridKC = colExpandedCollection.Item(2)

                                        With grdData
                                            .Visible = True
                                            .Enabled = True
                                            blnKeep_grdDataAlive = True
                                            .SelectedObject = Default1.objActiveComponent.Annotation

                                            .Left = objTextPropertiesNumber.Left - 30
                                            .Top = objTextPropertiesNumber.Top
                                            .Width = objTextPropertiesNumber.Width
                                            .Height = objTextPropertiesNumber.Height

                                        End With

                                    ' Go/no-go tab: loads its own layout and hides grdData, like
                                    ' the CAD tab.
                                    Case 3

                                        colExpandedCollection = CopyCollection(colSplinesExpGoNoGo)
                                        blnKeep_grdDataAlive = False
                                        grdData.Visible = False
                                        grdData.Enabled = False

                                End Select
                            End If
                        End If

                    ' Sprocket strip: two tabs. CAD hides the grid; Annotate shows it bound to the
                    ' active component's Annotation.
                    Case "SprocketCAD"
                        Dim shtX As Short = e.X - .Left + 32
                        If shtX > 0 Then
                            Dim shtTabNumberToChange As Short = shtX / (.Width) * .colTabs.Count + 0.5

                            If shtTabNumberToChange > 0 And shtTabNumberToChange <= .colTabs.Count Then

                                mtTabs.SelectedTab = shtTabNumberToChange

                                Select Case shtTabNumberToChange

                                    Case 1
                                        colExpandedCollection = CopyCollection(colSprocketExpCAD)
                                        blnKeep_grdDataAlive = False
                                        grdData.Visible = False
                                        grdData.Enabled = False
                                    Case 2
                                        colExpandedCollection = CopyCollection(colSprocketExpAnnotate)

                                        ' Size and place of grdData come from entry 2 of the
                                        ' sprocket annotate collection.
                                        Dim objTextPropertiesNumber As PropertyGridKC = colExpandedCollection.Item(2)

                                        With grdData
                                            .Visible = True
                                            .Enabled = True
                                            blnKeep_grdDataAlive = True
                                            .SelectedObject = Default1.objActiveComponent.Annotation

                                            .Left = objTextPropertiesNumber.Left - 30
                                            .Top = objTextPropertiesNumber.Top
                                            .Width = objTextPropertiesNumber.Width
                                            .Height = objTextPropertiesNumber.Height

                                        End With
                                End Select
                            End If
                        End If
                    ' Gear belt strip: same two-tab pattern, with the gear belt CAD and annotate
                    ' layouts.
                    Case "GearBeltCAD"
                        Dim shtX As Short = e.X - .Left + 32
                        If shtX > 0 Then
                            Dim shtTabNumberToChange As Short = shtX / (.Width) * .colTabs.Count + 0.5

                            If shtTabNumberToChange > 0 And shtTabNumberToChange <= .colTabs.Count Then

                                mtTabs.SelectedTab = shtTabNumberToChange

                                Select Case shtTabNumberToChange

                                    Case 1
                                        colExpandedCollection = CopyCollection(colGearBeltExpCAD)
                                        blnKeep_grdDataAlive = False
                                        grdData.Visible = False
                                        grdData.Enabled = False
                                    Case 2
                                        colExpandedCollection = CopyCollection(colGearBeltExpAnnotate)

                                        ' Entry 2 of the gear belt annotate collection sets the
                                        ' grid's position and size.
                                        Dim objTextPropertiesNumber As PropertyGridKC = colExpandedCollection.Item(2)

                                        With grdData
                                            .Visible = True
                                            .Enabled = True
                                            blnKeep_grdDataAlive = True
                                            .SelectedObject = Default1.objActiveComponent.Annotation

                                            .Left = objTextPropertiesNumber.Left - 30
                                            .Top = objTextPropertiesNumber.Top
                                            .Width = objTextPropertiesNumber.Width
                                            .Height = objTextPropertiesNumber.Height

                                        End With

                                End Select
                            End If
                        End If


                    ' Belt pulley strip: tab 1 loads the CAD layout and hides the grid; tab 2
                    ' loads the annotate layout and shows the grid.
                    Case "BeltPulleyCAD"
                        Dim shtX As Short = e.X - .Left + 32
                        If shtX > 0 Then
                            Dim shtTabNumberToChange As Short = shtX / (.Width) * .colTabs.Count + 0.5

                            If shtTabNumberToChange > 0 And shtTabNumberToChange <= .colTabs.Count Then

                                mtTabs.SelectedTab = shtTabNumberToChange

                                Select Case shtTabNumberToChange

                                    Case 1
                                        colExpandedCollection = CopyCollection(colBeltPulleysExpCAD)
                                        blnKeep_grdDataAlive = False
                                        grdData.Visible = False
                                        grdData.Enabled = False
                                    Case 2
                                        colExpandedCollection = CopyCollection(colBeltPulleysExpAnnotate)

                                        ' Places the grid over entry 2 of the belt pulley annotate
                                        ' collection.
                                        Dim objTextPropertiesNumber As PropertyGridKC = colExpandedCollection.Item(2)

                                        With grdData
                                            .Visible = True
                                            .Enabled = True
                                            blnKeep_grdDataAlive = True
                                            .SelectedObject = Default1.objActiveComponent.Annotation

                                            .Left = objTextPropertiesNumber.Left - 30
                                            .Top = objTextPropertiesNumber.Top
                                            .Width = objTextPropertiesNumber.Width
                                            .Height = objTextPropertiesNumber.Height

                                        End With

                                End Select
                            End If
                        End If
                    ' Worm gear set strip: same CAD and Annotate handling, using the worm gear
                    ' layouts.
                    Case "WormGearSetCAD"
                        Dim shtX As Short = e.X - .Left + 32
                        If shtX > 0 Then
                            Dim shtTabNumberToChange As Short = shtX / (.Width) * .colTabs.Count + 0.5

                            If shtTabNumberToChange > 0 And shtTabNumberToChange <= .colTabs.Count Then

                                mtTabs.SelectedTab = shtTabNumberToChange

                                Select Case shtTabNumberToChange

                                    Case 1
                                        colExpandedCollection = CopyCollection(colWormGearsExpCAD)
                                        blnKeep_grdDataAlive = False
                                        grdData.Visible = False
                                        grdData.Enabled = False
                                    Case 2
                                        colExpandedCollection = CopyCollection(colWormGearsExpAnnotate)

                                        ' Entry 2 of the worm gear annotate collection gives the
                                        ' grid's bounds.
                                        Dim objTextPropertiesNumber As PropertyGridKC = colExpandedCollection.Item(2)

                                        With grdData
                                            .Visible = True
                                            .Enabled = True
                                            blnKeep_grdDataAlive = True
                                            .SelectedObject = Default1.objActiveComponent.Annotation

                                            .Left = objTextPropertiesNumber.Left - 30
                                            .Top = objTextPropertiesNumber.Top
                                            .Width = objTextPropertiesNumber.Width
                                            .Height = objTextPropertiesNumber.Height

                                        End With

                                End Select
                            End If
                        End If
                    ' Cycloidal strip: two tabs, and the Annotate tab only shows the grid when the
                    ' layout has enough entries.
                    Case "CycloidalCAD"
                        Dim shtX As Short = e.X - .Left + 32
                        If shtX > 0 Then
                            Dim shtTabNumberToChange As Short = shtX / (.Width) * .colTabs.Count + 0.5

                            If shtTabNumberToChange > 0 And shtTabNumberToChange <= .colTabs.Count Then

                                mtTabs.SelectedTab = shtTabNumberToChange

                                Select Case shtTabNumberToChange

                                    Case 1
                                        colExpandedCollection = CopyCollection(colCycloidalExpCAD)
                                        blnKeep_grdDataAlive = False
                                        grdData.Visible = False
                                        grdData.Enabled = False
                                    Case 2
                                        colExpandedCollection = CopyCollection(colCycloidalExpAnnotate)
                                        ' With one entry or none, Item(2) would not exist, so the
                                        ' grid is left exactly as it was: not shown, moved or
                                        ' rebound.
                                        If colExpandedCollection.Count <= 1 Then
                                            'there is only 1 expanded PGrid, meaning properties are not expanded and properties forms are closed
                                        Else
                                            ' Only reached when there are at least two entries, so
                                            ' reading entry 2 here is within range.
                                            Dim objTextPropertiesNumber As PropertyGridKC = colExpandedCollection.Item(2)

                                            With grdData
                                                .Visible = True
                                                .Enabled = True
                                                blnKeep_grdDataAlive = True
                                                .SelectedObject = Default1.objActiveComponent.Annotation
                                                .Left = objTextPropertiesNumber.Left - 30
                                                .Top = objTextPropertiesNumber.Top
                                                .Width = objTextPropertiesNumber.Width
                                                .Height = objTextPropertiesNumber.Height
                                            End With
                                        End If


                                End Select
                            End If
                        End If
                    ' Elliptical strip: tab 1 hides the grid with the CAD layout; tab 2 shows it
                    ' over the annotate layout.
                    Case "EllipticalCAD"
                        Dim shtX As Short = e.X - .Left + 32
                        If shtX > 0 Then

                            Dim shtTabNumberToChange As Short = shtX / (.Width) * .colTabs.Count + 0.5

                            If shtTabNumberToChange > 0 And shtTabNumberToChange <= .colTabs.Count Then

                                mtTabs.SelectedTab = shtTabNumberToChange

                                Select Case shtTabNumberToChange

                                    Case 1
                                        colExpandedCollection = CopyCollection(colEllipticalExpCAD)
                                        blnKeep_grdDataAlive = False
                                        grdData.Visible = False
                                        grdData.Enabled = False
                                    Case 2
                                        colExpandedCollection = CopyCollection(colEllipticalExpAnnotate)

                                        ' Grid bounds come from entry 2 of the elliptical annotate
                                        ' collection, read without a count check.
                                        Dim objTextPropertiesNumber As PropertyGridKC = colExpandedCollection.Item(2)

                                        With grdData
                                            .Visible = True
                                            .Enabled = True
                                            blnKeep_grdDataAlive = True
                                            .SelectedObject = Default1.objActiveComponent.Annotation

                                            .Left = objTextPropertiesNumber.Left - 30
                                            .Top = objTextPropertiesNumber.Top
                                            .Width = objTextPropertiesNumber.Width
                                            .Height = objTextPropertiesNumber.Height

                                        End With

                                End Select
                            End If
                        End If
                End Select
            End If

        End With

    End Sub

    ''' <summary>
    ''' Copies the given text into the active component's notes when the notes editor loses focus.
    ''' The caller passes the text itself, not the control.
    ''' </summary>
    Private Sub Notes_LostFocus(ByVal senderText As String)
        ' Overwrites any earlier notes completely, and an empty string clears them. The change
        ' only takes effect once focus leaves the editor.
        Default1.objActiveComponent.strNotes = senderText

    End Sub

End Class
