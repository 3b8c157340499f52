#Region "Imports"

Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports Microsoft.Win32

#End Region

Partial Public Class Form1
    Inherits Form

#Region "Methods & Functions"

    ''' <summary>
    ''' Handles a side button release. With blnEditLabel set, it opens an inline editor for the
    ''' button's caption. Otherwise it opens the panel tied to mySB.UniqueName, or closes it on a
    ''' second press of the same button.
    ''' </summary>
    Private Sub SideButtonKC_MouseUp(ByVal mySB As GearTrax.SideButtonKC, ByVal blnEditLabel As Boolean)

        ' This flag is cleared on every press that reaches this handler, including a label edit
        ' and a closing press. Only the opening press of SpurSizing sets it back to True, and only
        ' after that panel's collection is in place.
        frmSizingIsHandleCreated = False

        ' A label edit only starts when the button has text. With empty text, the press falls
        ' through and acts as a normal open or close press.
        If blnEditLabel And (mySB.Text <> "") Then

            ' The test above treats a Nothing Text like empty text, because VB string comparison
            ' counts Nothing as equal to "". The And there does not short-circuit, so mySB.Text is
            ' read even when blnEditLabel is False. mySB must therefore never be Nothing on any
            ' call, whichever flag is passed.
            With mySB

                ' The editor is laid across the upright button with width and height swapped. A
                ' button at Left 200, Top 100, 30 wide and 120 high gives an editor at Left 80,
                ' Top 160, 120 wide and 45 high.
                Text1.Left = .Left - (.Height)
                ' Each property the edit depends on is set here, so the editor's look and
                ' behaviour do not depend on values Text1 held before this call.
                Text1.TextAlign = HorizontalAlignment.Left
                ' Multiplying by 0.5 gives a Double, and storing it in the Integer property rounds
                ' half to even. A button at Top 100 with Height 121 gives 160.5, stored as 160. At
                ' Top 101 the same height gives 161.5, stored as 162.
                Text1.Top = .Top + (.Height * 0.5)
                ' The caption is copied in before the editor is shown, so the user starts from the
                ' current text rather than an empty box.
                Text1.Text = .Text
                ' Width is taken from the button's Height, and Left above subtracts that same
                ' Height, so the editor's right edge always lands on the button's own Left. A
                ' button at Left 50 and Height 120 gives an editor from -70 to 50, starting past
                ' its container's left edge.
                Text1.Width = .Height
                ' This product is also a Double narrowed to Integer with half-to-even rounding. A
                ' Width of 31 gives 46.5, stored as 46, while a Width of 33 gives 49.5, stored as
                ' 50.
                Text1.Height = .Width * 1.5
                ' ReadOnly is cleared explicitly so the user can type whatever state Text1 was
                ' left in.
                Text1.ReadOnly = False
                Text1.BackColor = Color.Yellow
                ' Visible and Enabled are both set before the Focus call below. Focus only moves
                ' input to a control that can take it, so calling it before these two lines would
                ' leave focus where it was.
                Text1.Visible = True
                Text1.Enabled = True
                Text1.BorderStyle = BorderStyle.None
                ' Multiline is forced off, so the caption is edited as a single line.
                Text1.Multiline = False
                ' Focus comes last, after every size, position and style property is set, so the
                ' editor takes input already in its final place.
                Text1.Focus()

            End With

            ' Leaving here skips the reset below. A label edit keeps the open panel, its
            ' collection, grdData and the Spur flags as they were, and ResetValuesAll is not
            ' called.
            Exit Sub '==================================================

        End If

        ' Every flag is cleared before the Select, so at most one Spur flag is True afterwards,
        ' and a closing press leaves all of them False.
        blnSpurActiveCAD = False
        ' The reset means each opening case below only has to set its own flag. It never has to
        ' clear the flag of the panel it replaces.
        blnSpurActivePlanet = False
        blnSpurActiveHub = False
        blnSpurActiveBalance = False
        blnSpurActiveInspect = False
        blnSpurActiveSizing = False
        blnSpurActiveOptions = False
        ' The template buttons and the disabled-CAD message also pass through this reset. They
        ' empty the expanded collection and hide grdData without changing the form width.
        colExpandedCollection.Clear()
        ' This handler only ever sets blnKeep_grdDataAlive to False; no path in it sets the flag
        ' back to True.
        blnKeep_grdDataAlive = False

        ' grdData is hidden and disabled on every open or close press; no case below makes it
        ' visible again.
        grdData.Visible = False
        ' Clearing Enabled as well as Visible means grdData ignores keyboard and mouse input until
        ' it is enabled again, and nothing in this handler does so.
        grdData.Enabled = False

        ' Each Case is matched against the exact string. A UniqueName that matches no Case runs
        ' nothing in the Select: the reset above still stands, the width is unchanged, and both
        ' lines after the Select still run. If a panel was open before the press, IsExpanded is
        ' still True, so that unmatched name is then recorded as the open panel.
        Select Case mySB.UniqueName

            ' The CAD check runs before the toggle test. While CAD functions are disabled, this
            ' button neither opens nor closes its panel; only the message appears.
            Case "SpurCAD"

                ' Exit Sub here also skips ResetValuesAll at the end. The flags and the collection
                ' were already cleared above, while the form width and
                ' btnLastExpansionButtonPushed stay as they were. The same check guards every CAD
                ' case.
                If Default1.blnCAD_Functions_Disabled Then
                    ' MessageBox.Show is modal, so the handler waits here until the user clicks OK
                    ' and only then exits.
                    MessageBox.Show(strPDisabledFeature, "GearTrax", MessageBoxButtons.OK)
                    Exit Sub
                End If
                ' A press on the button that opened the current panel closes it. A press on any
                ' other button opens its own panel in place of the old one, because the flags and
                ' collection were already cleared above.
                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    ' The string "nothing" marks that no panel is open. No button may use it as
                    ' its UniqueName, or that button's first press would be read as a closing
                    ' press.
                    btnLastExpansionButtonPushed = "nothing"
                    ' This Clear acts on the same object the reset above already emptied, so the
                    ' closed panel is left with an empty collection.
                    colExpandedCollection.Clear()
                    ' IsExpanded must be False before the line after the Select runs. Otherwise
                    ' that line would overwrite the "nothing" marker set just above with this
                    ' button's name.
                    IsExpanded = False
                    ' Index 0 restores the closed width. No closing branch in this handler moves
                    ' the retractor, so its Left stays where the last opening press put it.
                    Me.Width = intFormWidthStandard(0)
                    ' Only Spur cases call ShiftControlsLeft, with True on every close and False
                    ' on every open. Bevel and the other gear types never call it here.
                    Call ShiftControlsLeft(colControlsSpur, True)
                    ' Exit Select still reaches the last two steps. IsExpanded is now False, so
                    ' the marker stays "nothing", and ResetValuesAll runs.
                    Exit Select '==============================================================

                End If

                ' Index 0 of each width array is used for the closed form, index 2 for the open
                ' form, and index 1 places the retractor 40 to its left. With
                ' intFormWidthStandard(1) at 900, the retractor Left becomes 860.
                Me.Width = intFormWidthStandard(2)
                ' The retractor's Left comes from index 1 of the array and not from Me.Width. It
                ' lands on the same spot even if the form ends up at a width other than index 2.
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                blnSpurActiveCAD = True
                ' colExpandedCollection now refers to whatever CopyCollection returns for
                ' colSpurExpCAD. The field colSpurExpCAD itself is only passed in and is not
                ' reassigned here.
                colExpandedCollection = CopyCollection(colSpurExpCAD)
                ' Setting IsExpanded to True is what lets the line after the Select record SpurCAD
                ' as the open panel, because this case never sets btnLastExpansionButtonPushed
                ' itself.
                IsExpanded = True
                ' The CAD tab is reset to 1 only when the panel opens; the closing press leaves it
                ' alone.
                mySpurTabCAD.SelectedTab = 1
                ' False asks ShiftControlsLeft for the opening layout. The call comes after the
                ' width, the flag and the collection are all set.
                Call ShiftControlsLeft(colControlsSpur, False)

            ' SpurPlanet repeats the SpurCAD open and close steps without the CAD-disabled check
            ' or a tab reset, and opens colSpurExpPlanet.
            Case "SpurPlanet"

                ' This comparison is the whole toggle. SpurPlanet followed by SpurPlanet closes
                ' the panel. SpurHub followed by SpurPlanet opens Planet straight away, with no
                ' close step in between.
                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                ' The opening steps run whether or not another panel was open. Switching from
                ' SpurCAD to SpurPlanet therefore swaps the collection and flag without narrowing
                ' the form first.
                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                ' Set after the reset, this leaves blnSpurActivePlanet as the only True Spur flag
                ' while this panel is open.
                blnSpurActivePlanet = True
                colExpandedCollection = CopyCollection(colSpurExpPlanet)
                IsExpanded = True
                Call ShiftControlsLeft(colControlsSpur, False)

            ' SpurHub, SpurBalance, SpurInspect and SpurOptions differ from SpurPlanet only in the
            ' flag they set and the collection they open.
            Case "SpurHub"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                blnSpurActiveHub = True
                colExpandedCollection = CopyCollection(colSpurExpHub)
                IsExpanded = True
                Call ShiftControlsLeft(colControlsSpur, False)

            Case "SpurBalance"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                blnSpurActiveBalance = True
                colExpandedCollection = CopyCollection(colSpurExpBalance)
                IsExpanded = True
                Call ShiftControlsLeft(colControlsSpur, False)

            Case "SpurInspect"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                blnSpurActiveInspect = True
                colExpandedCollection = CopyCollection(colSpurExpInspect)
                IsExpanded = True
                Call ShiftControlsLeft(colControlsSpur, False)

            ' The closing branch comes before the sizing work below, so closing the Sizing panel
            ' recalculates nothing.
            Case "SpurSizing"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                ' Only the opening press refreshes sizing. Tab 1 is selected and both sizing
                ' objects are recalculated before ResetSizingValues runs and before the form
                ' widens.
                mySpurSizingTab.SelectedTab = 1
                ' Nothing here catches an exception. If either Recalculate call throws, the
                ' handler leaves with the flags cleared, the collection empty and grdData hidden.
                ' The width, IsExpanded and the last pushed name stay as they were, and
                ' ResetValuesAll is not called.
                objSpurSizingp.Recalculate()
                ' objSpurSizingp is recalculated before objSpurSizingg, and ResetSizingValues then
                ' runs with both already up to date.
                objSpurSizingg.Recalculate()
                Call ResetSizingValues()
                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                blnSpurActiveSizing = True
                ' colSpurExpSizingLoading is the collection this panel opens; its name differs
                ' from the button's UniqueName.
                colExpandedCollection = CopyCollection(colSpurExpSizingLoading)
                ' This is set after the collection is assigned. Every other press clears it at the
                ' top of this handler.
                frmSizingIsHandleCreated = True
                IsExpanded = True
                Call ShiftControlsLeft(colControlsSpur, False)

            Case "SpurOptions"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                blnSpurActiveOptions = True
                colExpandedCollection = CopyCollection(colSpurExpOptions)
                IsExpanded = True
                Call ShiftControlsLeft(colControlsSpur, False)

            ' From this case on, each Spur case records itself in btnLastExpansionButtonPushed
            ' directly and sets no blnSpurActive flag. The line after the Select would record it
            ' anyway.
            Case "SpurGearStandard"

                ' The toggle test comes before Gear_Standard is read, so closing this panel works
                ' the same whatever standard is set.
                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                ' DIN_867 and ISO_1328_1995 get their own collections. Every other standard value,
                ' not only AGMA, falls to Case Else.
                Select Case DefaultGTX.objSpurGear1.Gear_Standard

                    ' The collection is chosen from Gear_Standard at the moment of the press. If
                    ' the standard changes while this panel is open, the panel keeps its old
                    ' collection until it is closed and opened again.
                    Case Spur.Standards.DIN_867

                        Me.Width = intFormWidthStandard(2)
                        btnSideRetractor.Left = intFormWidthStandard(1) - 40
                        colExpandedCollection = CopyCollection(colSpurExpDIN)
                        IsExpanded = True
                        ' Recording the name here gives the same result as the line after the
                        ' outer Select would, since IsExpanded was just set to True.
                        btnLastExpansionButtonPushed = mySB.UniqueName

                    Case Spur.Standards.ISO_1328_1995

                        Me.Width = intFormWidthStandard(2)
                        btnSideRetractor.Left = intFormWidthStandard(1) - 40
                        colExpandedCollection = CopyCollection(colSpurExpISO1328)
                        IsExpanded = True
                        btnLastExpansionButtonPushed = mySB.UniqueName

                    Case Else

                        Me.Width = intFormWidthStandard(2)
                        btnSideRetractor.Left = intFormWidthStandard(1) - 40
                        colExpandedCollection = CopyCollection(colSpurExpAGMA)
                        IsExpanded = True
                        btnLastExpansionButtonPushed = mySB.UniqueName

                End Select

                ' ShiftControlsLeft runs once after the inner Select, whichever of the three
                ' branches ran.
                Call ShiftControlsLeft(colControlsSpur, False)

            ' SpurPressureAngle and every Spur case after it follow the SpurPlanet steps. They set
            ' no blnSpurActive flag and record their own name before the shift.
            Case "SpurPressureAngle"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                colExpandedCollection = CopyCollection(colSpurExpPA)
                IsExpanded = True
                btnLastExpansionButtonPushed = mySB.UniqueName
                Call ShiftControlsLeft(colControlsSpur, False)

            ' Button and collection names differ in several of these cases, such as SpurGearRatio
            ' opening colSpurExpHunting. To trace which controls a panel holds, search by the
            ' collection name rather than the button's.
            Case "SpurGearRatio"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                colExpandedCollection = CopyCollection(colSpurExpHunting)
                IsExpanded = True
                btnLastExpansionButtonPushed = mySB.UniqueName
                Call ShiftControlsLeft(colControlsSpur, False)

            Case "SpurCenterDistanceActual"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                colExpandedCollection = CopyCollection(colSpurExpCenterDist)
                IsExpanded = True
                btnLastExpansionButtonPushed = mySB.UniqueName
                Call ShiftControlsLeft(colControlsSpur, False)

            ' More pairs of this kind follow: SpurDiameterPitch opens colSpurExpOperating,
            ' SpurDiameterMajor opens colSpurExpTopping, and SpurDiameterMinor opens
            ' colSpurExpTIF.
            Case "SpurDiameterPitch"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                colExpandedCollection = CopyCollection(colSpurExpOperating)
                IsExpanded = True
                btnLastExpansionButtonPushed = mySB.UniqueName
                Call ShiftControlsLeft(colControlsSpur, False)

            Case "SpurDiameterMajor"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                colExpandedCollection = CopyCollection(colSpurExpTopping)
                IsExpanded = True
                btnLastExpansionButtonPushed = mySB.UniqueName
                Call ShiftControlsLeft(colControlsSpur, False)

            Case "SpurDiameterMinor"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                colExpandedCollection = CopyCollection(colSpurExpTIF)
                IsExpanded = True
                btnLastExpansionButtonPushed = mySB.UniqueName
                Call ShiftControlsLeft(colControlsSpur, False)

            ' SpurAddendumModification opens colSpurExpContactRatio, SpurWholeDepth opens
            ' colSpurExpProfileMod, and SpurFilletRadius opens colSpurExpTipRadius.
            Case "SpurAddendumModification"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                colExpandedCollection = CopyCollection(colSpurExpContactRatio)
                IsExpanded = True
                btnLastExpansionButtonPushed = mySB.UniqueName
                Call ShiftControlsLeft(colControlsSpur, False)

            Case "SpurWholeDepth"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                colExpandedCollection = CopyCollection(colSpurExpProfileMod)
                IsExpanded = True
                btnLastExpansionButtonPushed = mySB.UniqueName
                Call ShiftControlsLeft(colControlsSpur, False)

            Case "SpurFilletRadius"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                colExpandedCollection = CopyCollection(colSpurExpTipRadius)
                IsExpanded = True
                btnLastExpansionButtonPushed = mySB.UniqueName
                Call ShiftControlsLeft(colControlsSpur, False)

            Case "SpurBacklash"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                colExpandedCollection = CopyCollection(colSpurExpBacklash)
                IsExpanded = True
                btnLastExpansionButtonPushed = mySB.UniqueName
                Call ShiftControlsLeft(colControlsSpur, False)

            Case "SpurToothThickness"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                colExpandedCollection = CopyCollection(colSpurExpToothThickness)
                IsExpanded = True
                btnLastExpansionButtonPushed = mySB.UniqueName
                Call ShiftControlsLeft(colControlsSpur, False)

            Case "SpurSpaceWidth"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                colExpandedCollection = CopyCollection(colSpurExpSpaceWidth)
                IsExpanded = True
                btnLastExpansionButtonPushed = mySB.UniqueName
                Call ShiftControlsLeft(colControlsSpur, False)

            ' SpurFaceWidth opens colSpurExpCrowning. It is the last case in this handler to call
            ' ShiftControlsLeft.
            Case "SpurFaceWidth"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)
                    Call ShiftControlsLeft(colControlsSpur, True)
                    Exit Select '==============================================================

                End If

                Me.Width = intFormWidthStandard(2)
                btnSideRetractor.Left = intFormWidthStandard(1) - 40
                colExpandedCollection = CopyCollection(colSpurExpCrowning)
                IsExpanded = True
                btnLastExpansionButtonPushed = mySB.UniqueName
                Call ShiftControlsLeft(colControlsSpur, False)

            ' From here on, each case puts its close and open steps in one If/Else instead of
            ' using Exit Select. Both branches fall through to the lines after the Select.
            Case "BevelCAD"

                If Default1.blnCAD_Functions_Disabled Then
                    MessageBox.Show(strPDisabledFeature, "GearTrax", MessageBoxButtons.OK)
                    Exit Sub
                End If

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    ' This closing branch sets only the width, as do the closing branches of the
                    ' cases below it.
                    Me.Width = intFormWidthStandard(0)

                Else

                    Me.Width = intFormWidthStandard(2)
                    btnSideRetractor.Left = intFormWidthStandard(1) - 40
                    colExpandedCollection = CopyCollection(colBevelExpCAD)
                    IsExpanded = True
                    btnLastExpansionButtonPushed = mySB.UniqueName

                End If

                ' This runs on both the opening and the closing press, unlike the Spur CAD tab.
                myBevelTabCAD.SelectedTab = 1

            Case "BevelHub"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)

                Else

                    Me.Width = intFormWidthStandard(2)
                    btnSideRetractor.Left = intFormWidthStandard(1) - 40
                    colExpandedCollection = CopyCollection(colBevelExpHub)
                    IsExpanded = True
                    btnLastExpansionButtonPushed = mySB.UniqueName

                End If

            Case "BevelInspect"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)

                Else

                    Me.Width = intFormWidthStandard(2)
                    btnSideRetractor.Left = intFormWidthStandard(1) - 40
                    colExpandedCollection = CopyCollection(colBevelExpInspect)
                    IsExpanded = True
                    btnLastExpansionButtonPushed = mySB.UniqueName

                End If

            ' BevelGearRatio opens colBevelExpHunting, and BevelFaceWidth further down opens
            ' colBevelExpCrowning. These match the Spur cases with the same button names.
            Case "BevelGearRatio"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)

                Else

                    Me.Width = intFormWidthStandard(2)
                    btnSideRetractor.Left = intFormWidthStandard(1) - 40
                    colExpandedCollection = CopyCollection(colBevelExpHunting)
                    IsExpanded = True
                    btnLastExpansionButtonPushed = mySB.UniqueName

                End If

            Case "BevelFaceWidth"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)

                Else

                    Me.Width = intFormWidthStandard(2)
                    btnSideRetractor.Left = intFormWidthStandard(1) - 40
                    colExpandedCollection = CopyCollection(colBevelExpCrowning)
                    IsExpanded = True
                    btnLastExpansionButtonPushed = mySB.UniqueName

                End If

            ' The manufacturing method is read only on the opening branch, so a closing press
            ' works whatever the method is.
            Case "BevelTolerancesAndClass"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)

                Else

                    ' Only DIN_3971 opens a panel here. For any other manufacturing method, the
                    ' width stays as it is, the collection stays empty from the reset above, and
                    ' btnLastExpansionButtonPushed is not set in this case.
                    Select Case DefaultGTX.objBevel01.Manufacturing_Method

                        ' A trace with another panel open and a method other than DIN_3971: the
                        ' reset empties the collection and the form stays wide. IsExpanded is
                        ' still True, so the line after the Select records BevelTolerancesAndClass
                        ' as open. A second press then takes the closing branch and narrows the
                        ' form.
                        Case Bevel.ManuFacturingMethod.DIN_3971

                            Me.Width = intFormWidthStandard(2)
                            btnSideRetractor.Left = intFormWidthStandard(1) - 40
                            colExpandedCollection = CopyCollection(colBevelExpDIN)
                            IsExpanded = True
                            btnLastExpansionButtonPushed = mySB.UniqueName

                    End Select

                End If

            ' As in SpurCAD but unlike BevelCAD, this case resets its CAD tab only on the opening
            ' branch.
            Case "SprocketCAD"

                If Default1.blnCAD_Functions_Disabled Then
                    MessageBox.Show(strPDisabledFeature, "GearTrax", MessageBoxButtons.OK)
                    Exit Sub
                End If

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)

                Else

                    ' Unlike BevelCAD, this case relies on the line after the Select to record it
                    ' as the open panel.
                    Me.Width = intFormWidthStandard(2)
                    btnSideRetractor.Left = intFormWidthStandard(1) - 40
                    colExpandedCollection = CopyCollection(colSprocketExpCAD)
                    IsExpanded = True
                    mySprocketsTabCAD.SelectedTab = 1

                End If

            Case "SprocketHub"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)

                Else

                    Me.Width = intFormWidthStandard(2)
                    btnSideRetractor.Left = intFormWidthStandard(1) - 40
                    colExpandedCollection = CopyCollection(colSprocketExpHub)
                    IsExpanded = True

                End If

            Case "GearBeltCAD"

                If Default1.blnCAD_Functions_Disabled Then
                    MessageBox.Show(strPDisabledFeature, "GearTrax", MessageBoxButtons.OK)
                    Exit Sub
                End If

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)

                Else

                    Me.Width = intFormWidthStandard(2)
                    btnSideRetractor.Left = intFormWidthStandard(1) - 40
                    colExpandedCollection = CopyCollection(colGearBeltExpCAD)
                    IsExpanded = True
                    myGearBeltTabCAD.SelectedTab = 1

                End If

            Case "GearBeltHub"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)

                Else

                    Me.Width = intFormWidthStandard(2)
                    btnSideRetractor.Left = intFormWidthStandard(1) - 40
                    colExpandedCollection = CopyCollection(colGearBeltExpHub)
                    IsExpanded = True

                End If

            Case "BeltPulleyCAD"

                If Default1.blnCAD_Functions_Disabled Then
                    MessageBox.Show(strPDisabledFeature, "GearTrax", MessageBoxButtons.OK)
                    Exit Sub
                End If

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)

                Else

                    Me.Width = intFormWidthStandard(2)
                    btnSideRetractor.Left = intFormWidthStandard(1) - 40
                    colExpandedCollection = CopyCollection(colBeltPulleysExpCAD)
                    IsExpanded = True
                    myBeltPulleyTabCAD.SelectedTab = 1

                End If

            Case "BeltPulleyHub"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)

                Else

                    Me.Width = intFormWidthStandard(2)
                    btnSideRetractor.Left = intFormWidthStandard(1) - 40
                    colExpandedCollection = CopyCollection(colBeltPulleysExpHub)
                    IsExpanded = True

                End If

            ' Worm gear panels each have their own width array. The closing press uses index 0 of
            ' that same array, so the closed width can differ per panel.
            Case "WormGearSetInspect"

                ' Each worm panel places the retractor from index 1 of its own array. With
                ' intFormWidthWGSInspect(1) at 700, the retractor's Left becomes 660.
                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthWGSInspect(0)

                Else

                    Me.Width = intFormWidthWGSInspect(2)
                    btnSideRetractor.Left = intFormWidthWGSInspect(1) - 40
                    colExpandedCollection = CopyCollection(colWormGearsExpInspect)
                    IsExpanded = True

                End If

            Case "WormGearSetHub"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthWGSHub(0)

                Else

                    ' Switching from one worm panel to another goes straight from the first
                    ' array's open width to the second's, with no step through index 0.
                    Me.Width = intFormWidthWGSHub(2)
                    btnSideRetractor.Left = intFormWidthWGSHub(1) - 40
                    colExpandedCollection = CopyCollection(colWormGearsExpHub)
                    IsExpanded = True

                End If

            Case "WormGearSetCAD"

                If Default1.blnCAD_Functions_Disabled Then
                    MessageBox.Show(strPDisabledFeature, "GearTrax", MessageBoxButtons.OK)
                    Exit Sub
                End If

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthWGSCAD(0)

                Else

                    Me.Width = intFormWidthWGSCAD(2)
                    btnSideRetractor.Left = intFormWidthWGSCAD(1) - 40
                    colExpandedCollection = CopyCollection(colWormGearsExpCAD)
                    IsExpanded = True
                    myWGSTabCAD.SelectedTab = 1

                End If

            Case "WormGearSetCrowning"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthWGSCrowning(0)

                Else

                    Me.Width = intFormWidthWGSCrowning(2)
                    btnSideRetractor.Left = intFormWidthWGSCrowning(1) - 40
                    colExpandedCollection = CopyCollection(colWormGearsExpCrowning)
                    IsExpanded = True

                End If

            ' Spline panels likewise each use their own width array for both opening and closing.
            Case "SplineCAD"

                If Default1.blnCAD_Functions_Disabled Then
                    MessageBox.Show(strPDisabledFeature, "GearTrax", MessageBoxButtons.OK)
                    Exit Sub
                End If

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthSplineCAD(0)

                Else

                    Me.Width = intFormWidthSplineCAD(2)
                    btnSideRetractor.Left = intFormWidthSplineCAD(1) - 40
                    colExpandedCollection = CopyCollection(colSplinesExpCAD)
                    IsExpanded = True
                    mySplineTabCAD.SelectedTab = 1

                End If

            Case "SplineChart"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthSplineChart(0)

                Else

                    ' The spline panels also place the retractor from their own arrays, so the
                    ' retractor can move when switching from one spline panel to another.
                    Me.Width = intFormWidthSplineChart(2)
                    btnSideRetractor.Left = intFormWidthSplineChart(1) - 40
                    colExpandedCollection = CopyCollection(colSplinesExpChart)
                    IsExpanded = True

                End If

            ' SplineDiameter shares its width array and collection with the Major and Minor
            ' buttons below. Pressing any one of the three while another of them is open reopens
            ' the same collection instead of closing it.
            Case "SplineDiameter"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthSplineDiameter(0)

                Else

                    Me.Width = intFormWidthSplineDiameter(2)
                    btnSideRetractor.Left = intFormWidthSplineDiameter(1) - 40
                    colExpandedCollection = CopyCollection(colSplinesExpDiameters)
                    IsExpanded = True

                End If

            Case "SplineInspect"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthSplineInspect(0)

                Else

                    Me.Width = intFormWidthSplineInspect(2)
                    btnSideRetractor.Left = intFormWidthSplineInspect(1) - 40
                    colExpandedCollection = CopyCollection(colSplinesExpInspect)
                    IsExpanded = True

                End If

            Case "SplineOptions"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthSplineOptions(0)

                Else

                    Me.Width = intFormWidthSplineOptions(2)
                    btnSideRetractor.Left = intFormWidthSplineOptions(1) - 40
                    colExpandedCollection = CopyCollection(colSplinesExpOptions)
                    IsExpanded = True

                End If

            Case "SplineWidth"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthSplineSpaceWidth(0)

                Else

                    Me.Width = intFormWidthSplineSpaceWidth(2)
                    btnSideRetractor.Left = intFormWidthSplineSpaceWidth(1) - 40
                    colExpandedCollection = CopyCollection(colSplinesExpOptions)
                    IsExpanded = True

                End If

            ' Major and Minor share one panel, but the toggle compares UniqueName. Pressing the
            ' other button after the first reopens the same collection instead of closing it.
            Case "SplineEXTDiameterMajor", "SplineEXTDiameterMinor"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthSplineDiameter(0)

                Else

                    Me.Width = intFormWidthSplineDiameter(2)
                    btnSideRetractor.Left = intFormWidthSplineDiameter(1) - 40
                    colExpandedCollection = CopyCollection(colSplinesExpDiameters)
                    IsExpanded = True

                End If

            ' The same rule applies here: only a second press of the same button closes the panel,
            ' not a press of its partner.
            Case "SplineSpaceWidth", "SplineToothThickness"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthSplineSpaceWidth(0)

                Else

                    Me.Width = intFormWidthSplineSpaceWidth(2)
                    btnSideRetractor.Left = intFormWidthSplineSpaceWidth(1) - 40
                    colExpandedCollection = CopyCollection(colSplinesExpWidths)
                    IsExpanded = True

                End If

            ' This panel uses the SpaceWidth width array, paired with its own tip radius
            ' collection.
            Case "ToothTipRadiusEXT"

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthSplineSpaceWidth(0)

                Else

                    Me.Width = intFormWidthSplineSpaceWidth(2)
                    btnSideRetractor.Left = intFormWidthSplineSpaceWidth(1) - 40
                    colExpandedCollection = CopyCollection(colSplinesExpToothTipRadius)
                    IsExpanded = True

                End If

            ' Cycloidal and Elliptical use intFormWidthStandard like Spur and Bevel, and reset
            ' their CAD tab only when opening.
            Case "CycloidalCAD"

                If Default1.blnCAD_Functions_Disabled Then
                    MessageBox.Show(strPDisabledFeature, "GearTrax", MessageBoxButtons.OK)
                    Exit Sub
                End If

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)

                Else

                    ' Because this shares intFormWidthStandard, moving from a Spur panel to the
                    ' Cycloidal panel keeps the same open width.
                    Me.Width = intFormWidthStandard(2)
                    btnSideRetractor.Left = intFormWidthStandard(1) - 40
                    colExpandedCollection = CopyCollection(colCycloidalExpCAD)
                    IsExpanded = True
                    myCycloidalTabCAD.SelectedTab = 1

                End If

            Case "EllipticalCAD"

                If Default1.blnCAD_Functions_Disabled Then
                    MessageBox.Show(strPDisabledFeature, "GearTrax", MessageBoxButtons.OK)
                    Exit Sub
                End If

                If (btnLastExpansionButtonPushed = mySB.UniqueName) Then

                    btnLastExpansionButtonPushed = "nothing"
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    Me.Width = intFormWidthStandard(0)

                Else

                    Me.Width = intFormWidthStandard(2)
                    btnSideRetractor.Left = intFormWidthStandard(1) - 40
                    colExpandedCollection = CopyCollection(colEllipticalExpCAD)
                    IsExpanded = True
                    myEllipticalTabCAD.SelectedTab = 1

                End If

            ' This case opens no panel. If a panel was open before the press, IsExpanded is still
            ' True, so the line after the Select records btnAssemblyTemplateFile as open. The next
            ' press of the earlier panel's button then opens that panel again instead of closing
            ' it, while the form stays wide with an empty collection.
            Case "btnAssemblyTemplateFile"

                ' My.Forms supplies the default frmGearTrax instance, creating it if none exists
                ' yet.
                My.Forms.frmGearTrax.btnOptionsCadAssemblyTemplate_Click()

                ' The text box is only updated when an assembly template is set; SaveOptionsGTX
                ' runs either way.
                If Default1.objOptions.Template_File_for_Assembly IsNot Nothing Then
                    ' The IsNot Nothing test comes first because calling ToString on Nothing would
                    ' throw.
                    txtAssemblyTemplateFile.Text = Default1.objOptions.Template_File_for_Assembly.ToString
                End If

                ' The template cases do not change the form width, though the reset above has
                ' already emptied the expanded collection.
                DefaultGTX.SaveOptionsGTX()

            Case "btnPartTemplateFile"

                ' The part template handler is called directly, like the assembly one above, and
                ' then the text box and the saved options are brought up to date.
                My.Forms.frmGearTrax.btnOptionsCadPartTemplate_Click()

                If Default1.objOptions.strTemplateFilePart IsNot Nothing Then
                    ' An empty strTemplateFilePart still passes the IsNot Nothing test, so the
                    ' text box is emptied rather than left as it was.
                    txtPartTemplateFile.Text = Default1.objOptions.strTemplateFilePart
                End If

                ' Options are saved after the text box update, whether or not a part template is
                ' set.
                DefaultGTX.SaveOptionsGTX()

        End Select

        ' Most panel cases never set btnLastExpansionButtonPushed themselves and rely on this line
        ' to record the open panel. Without it, a second press of those buttons would open the
        ' panel again instead of closing it. After a closing press IsExpanded is False, so the
        ' "nothing" marker stays. IsExpanded is not reset at the top, so a case that changes
        ' nothing keeps its earlier value here.
        If IsExpanded = True Then btnLastExpansionButtonPushed = mySB.UniqueName

        ' This runs after every press that reaches End Select, including closing presses and
        ' template buttons. It does not run after the label edit or the disabled-CAD exits.
        Call ResetValuesAll()

    End Sub

#End Region

End Class
