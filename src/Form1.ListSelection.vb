Imports GearTrax.Enumerations
Imports GearTrax.FormControls
Imports GearTrax.Globals
Imports GearTrax.Styles

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region " listSelectedIndexesChanged "


    ''' <summary>
    ''' Applies the entry picked in the popup List1 to whatever the active ComboBoxKC edits. The
    ''' combo names a property in PropertyName and carries the objects to change in Components. The
    ''' type of Components(1) picks the branch, and PropertyName picks the case inside that branch.
    ''' Components(1) is the primary object. Entries 2 to Count get the same value wherever a case
    ''' loops over them. Values come from sender.Text through Enum.Parse, so a list entry must spell
    ''' an enum member name exactly, underscores included. If it does not, Enum.Parse throws
    ''' ArgumentException and the property is not written. Most cases hide the list and end with
    ''' Exit Sub. Anything that falls out of the branches reaches the shared tail at the bottom.
    ''' </summary>
    Private Sub List1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List1.SelectedIndexChanged

        'This may be here just incase the List screen is created and then the back to the previous screen
        'does not establish things correctly.

        Call RecalculateALL()

        ' sender is read late bound here and below (Visible, Text), which needs Option Strict Off.
        ' Selection changes raised while the list is hidden stop here, after the recalculation
        ' above has already run.
        If sender.visible = False Then Exit Sub

        ' Only a ComboBoxKC owner is handled. For any other active control the handler goes
        ' straight to the tail, which resets the active screen and hides the list.
        If TypeOf objActiveControl Is ComboBoxKC Then

            ' The assignment narrows the Object-typed active control to ComboBoxKC without a cast,
            ' which compiles only with Option Strict Off. The TypeOf test above means it cannot
            ' fail here. Components is read from index 1 up to Count throughout the handler. Index
            ' 1 is the primary object and index 2 is the first extra entry. If Components(1) is
            ' Nothing, every TypeOf test below is False, and the handler goes straight to the
            ' shared tail.
            Dim iList1 As ComboBoxKC = objActiveControl


            ' PRO-only combos are refused before any undo entry is recorded or any value is
            ' written. Exit Sub comes before List1.Visible = False, so the list stays open for
            ' another pick.
            If iList1.IsPROFeature = True And PROMode = False Then
                ' The message is modal with a single OK button, so the handler waits here. Nothing
                ' has been written yet, so iList1.Text still shows the previous choice.
                MessageBox.Show(strPROFeature, "GearTrax", MessageBoxButtons.OK)
                ' Leaving here also skips the shared tail, so colActive is not reset after a
                ' refused PRO pick.
                Exit Sub
            End If


            ' FormControls owners drive the tab selector and the "create in CAD" combos. This
            ' branch writes no undo entry, and it ends with ResetValuesAll instead of resetting
            ' only colActive.
            If TypeOf iList1.Components(1) Is FormControls Then

                ' Changing tab first collapses the expanded side panel. The expanded collection is
                ' emptied, IsExpanded is cleared and the form goes back to its retracted width, so
                ' the new screen does not open with the previous tab's expanded controls.
                If iList1.PropertyName = "cboGearTraxTabs" Then

                    ' The flag is cleared first of the four collapse steps. All four run before
                    ' the Select below, so even an entry that matches no tab collapses the
                    ' expanded panel and restores the retracted width.
                    frmSizingIsHandleCreated = False
                    ' The collection is emptied in place, not replaced. Any other code that holds
                    ' this same collection object also sees it empty from here on.
                    colExpandedCollection.Clear()
                    IsExpanded = False
                    ' The width is set straight from intFormWidthRetracted here. The
                    ' General_Options case below also calls Retract after this, so that path goes
                    ' through both.
                    Me.Width = intFormWidthRetracted

                    ' The combo text is set before the Select, so str is exactly the chosen entry.
                    ' Matching is against enmGearTraxTabs member names, so the captions in the
                    ' list must equal those names, e.g. "Spur_Helical".
                    iList1.Text = sender.text

                    ' str is read back from the combo after the assignment above. The Select below
                    ' therefore compares against the combo's own text.
                    Dim str As String = iList1.Text



                    ' Each case turns an enum member into text with ToString and compares it with
                    ' str. Adding a tab therefore needs both an enmGearTraxTabs member and a case
                    ' here. For example, the entry "Splines" reaches SwitchComponentScreen(6).
                    Select Case str

                        ' Component tabs map to SwitchComponentScreen indexes 0 to 8 in this
                        ' order, and General_Options takes index 9. An entry matching none of
                        ' these cases switches no screen, but the rest of this branch still runs.
                        Case enmGearTraxTabs.Spur_Helical.ToString

                            ' The spur layout shift near the end of this branch tests
                            ' tabGearTraxSelectedIndex for 0, not str. It therefore acts on
                            ' whatever value that field holds once the screen switch has run.
                            SwitchComponentScreen(0)

                        Case enmGearTraxTabs.Bevel_Gears.ToString

                            SwitchComponentScreen(1)

                        Case enmGearTraxTabs.Sprockets.ToString

                            SwitchComponentScreen(2)

                        Case enmGearTraxTabs.Synchronous_Belt_Pulleys.ToString

                            SwitchComponentScreen(3)


                        ' Belt_Pulleys takes index 4 and Synchronous_Belt_Pulleys takes index 3.
                        ' The order of the cases does not affect which one matches, because each
                        ' compares against a distinct name. Only the index each passes must stay
                        ' in step with SwitchComponentScreen.
                        Case enmGearTraxTabs.Belt_Pulleys.ToString

                            SwitchComponentScreen(4)

                        Case enmGearTraxTabs.Worm_Gears.ToString

                            SwitchComponentScreen(5)

                        Case enmGearTraxTabs.Splines.ToString

                            SwitchComponentScreen(6)

                        Case enmGearTraxTabs.Cycloidal.ToString

                            SwitchComponentScreen(7)

                        Case enmGearTraxTabs.Elliptical.ToString

                            SwitchComponentScreen(8)


                        ' General options has no component screen. The panel is retracted and
                        ' colActive is pointed at the options controls here, not through
                        ' SwitchComponentScreen.
                        Case enmGearTraxTabs.General_Options.ToString
                            ' Retract runs before the saved index is updated. colActive is then
                            ' pointed at colControlsOptions by hand two steps later, so any value
                            ' Retract leaves in colActive is overwritten on this path.
                            Call Retract()

                            ' The last tab is remembered only when leaving a tab other than 9.
                            ' Picking General_Options while already on it therefore keeps the
                            ' earlier saved index instead of overwriting it with 9.
                            If tabGearTraxSelectedIndex <> 9 Then

                                ' Example: on the Bevel tab (index 1), picking General_Options
                                ' stores 1 here and then sets the current index to 9. Picking
                                ' General_Options again stores nothing, so
                                ' tabGearTraxLastSelectedIndex keeps 1.
                                tabGearTraxLastSelectedIndex = tabGearTraxSelectedIndex

                            End If

                            ' From here on, calls that reset colActive act on the options
                            ' controls. This branch itself ends with ResetValuesAll instead.
                            colActive = colControlsOptions
                            tabGearTraxSelectedIndex = 9


                    End Select

                    ' The FormControls object comes from Components(1) through an implicit cast.
                    ' It is used only by the GearTraxTabs case inside the loop below.
                    Dim objComponent As FormControls = iList1.Components(1)

                    ' The property list is fetched through reflection on every pass, both for the
                    ' loop bound and for the name test. The body acts only where a public
                    ' FormControls property is named exactly like PropertyName. With no such
                    ' property, the loop changes nothing.
                    For intCounter As Integer = 0 To GetType(FormControls).GetProperties().Length - 1
                        If (GetType(FormControls).GetProperties()(intCounter).Name = iList1.PropertyName) Then

                            Select Case iList1.PropertyName


                                Case "GearTraxTabs"

                                    Dim Value As enmGearTraxTabs
                                    ' The parse uses sender.text rather than str, though both hold
                                    ' the chosen entry at this point. An entry that is not an
                                    ' enmGearTraxTabs member name throws ArgumentException here,
                                    ' after the screen has already been switched above.
                                    Value = [Enum].Parse(GetType(enmGearTraxTabs), sender.text)


                                    ' GearTraxTabs is written through the typed member on
                                    ' objComponent, not through the PropertyInfo the loop matched.
                                    objComponent.GearTraxTabs = Value

                                    ' The box is rewritten from the parsed value. Enum.Parse also
                                    ' accepts numeric text, so an entry such as "0" would be shown
                                    ' as the name of the member worth 0.
                                    iList1.Text = Value.ToString

                            End Select
                        End If
                    Next


                    ' After a tab change only index 0 (spur) shifts its controls left. Other tabs
                    ' keep their layout here.
                    Select Case tabGearTraxSelectedIndex

                        Case 0

                            ' Only the spur collection is passed, with the flag True. The other
                            ' tab indexes fall through this Select with no layout call.
                            ShiftControlsLeft(colControlsSpur, True)


                    End Select
                ElseIf iList1.PropertyName = "BevelCreateInCAD" Then
                    ' Without PRO, the two "Tooth Cut on Active Part" entries are refused and the
                    ' combo keeps its previous text. The test compares the literal captions, so
                    ' renaming either entry in the list means changing these strings too. This
                    ' refusal does not exit: the end of the branch still resets all values,
                    ' updates the tabs and hides the list.
                    If PROMode = False Then
                        ' Both captions are compared in full with Or, so both comparisons run. The
                        ' match is on the exact text of the entry, so an entry spelled differently
                        ' from these literals passes the PRO test.
                        If sender.Text = "Pinion Tooth Cut on Active Part" Or sender.Text = "Gear Tooth Cut on Active Part" Then

                            ' After the message the combo text is left alone. The display keeps
                            ' the previous CAD choice while ResetValuesAll runs below.
                            MessageBox.Show(strPROFeature, "GearTrax", MessageBoxButtons.OK)

                        Else
                            ' Without PRO, every other entry is accepted as display text only. As
                            ' with the other create-in-CAD combos, no component property is
                            ' written in this branch.
                            iList1.Text = sender.text

                        End If
                    Else
                        ' In PRO mode every entry, including the two tooth-cut captions, is copied
                        ' to the combo text.
                        iList1.Text = sender.text

                    End If


                ElseIf iList1.PropertyName = "SpurCreateInCAD" Or _
                       iList1.PropertyName = "SprocketCreateInCAD" Or _
                       iList1.PropertyName = "GearBeltCreateInCAD" Or _
                       iList1.PropertyName = "BeltPulleyCreateInCAD" Or _
                       iList1.PropertyName = "WormGearSetCreateInCAD" Or
                       iList1.PropertyName = "cboSplineCreateInCAD" Or
                       iList1.PropertyName = "EllipticalCreateInCAD" Or
                       iList1.PropertyName = "CycloidalCreation" Then

                    ' For these combos this branch only changes the displayed text. No component
                    ' property is written here.
                    iList1.Text = sender.text

                End If


                ' All screens are reset through ResetValuesAll, not only colActive. Exit Sub keeps
                ' the shared tail from resetting colActive a second time.
                Call ResetValuesAll()
                ' Here UpdateTABs runs after the full reset. The component branches below call
                ' UpdateTABs first and ResetValues(colActive) second.
                DefaultGTX.UpdateTABs()

                ' The list has to be hidden here because Exit Sub skips the shared tail, which
                ' would otherwise hide it.
                List1.Visible = False

                Exit Sub


            ElseIf TypeOf iList1.Components(1) Is Spur Then

                ' Spur branch. The loop looks for the public property whose name equals
                ' PropertyName. If Spur has no property of that name, nothing is recorded or
                ' written and the tail runs.
                Dim p As Spur = iList1.Components(1)


                ' GetProperties returns public properties only. A PropertyName that names a
                ' private member or a field is never matched, and the handler then ends in the
                ' shared tail.
                For Each objProperty As Reflection.PropertyInfo In GetType(Spur).GetProperties()

                    If objProperty.Name = iList1.PropertyName Then


                        ' The undo entry holds the property name, the value read from the first
                        ' component, and every component in the combo. It is pushed before the
                        ' Select below. So it is added even when a case refuses the choice, when
                        ' no case matches, or when Enum.Parse throws.
                        Dim objUndoRedo As New UndoRedoItem


                        With objUndoRedo
                            If .strPropertyName <> iList1.PropertyName Then
                                .strPropertyName = iList1.PropertyName
                                ' GetValue has to run before the SetValue calls below. If it ran
                                ' after them, the entry would record the new value and undo would
                                ' restore nothing. Only the first component's value is stored,
                                ' next to the whole list of components.
                                .strPropertyValue = objProperty.GetValue(p)
                                For Each c As Object In iList1.Components
                                    .Components.Add(c)
                                Next
                                ' The entry goes onto colUndoSpur. The AssemblyGTX branch near the
                                ' end also uses this stack for gear mode changes.
                                DefaultGTX.colUndoSpur.Add(objUndoRedo)
                            End If

                        End With

                        ' The Select keys on PropertyName, not on objProperty. A case added here
                        ' also needs a public Spur property of the same name, or the loop above
                        ' never reaches it.
                        Select Case iList1.PropertyName


                            ' Teeth_To_Pattern on spur gears goes to the first component only. The
                            ' other entries keep their own value.
                            Case "Teeth_To_Pattern"

                                Dim Value As Spur.TeethToPattern
                                ' Enum.Parse returns Object, and the assignment unboxes it into
                                ' the typed variable under Option Strict Off. The parse is
                                ' case-sensitive, so an entry that differs from a member name only
                                ' in letter case throws ArgumentException.
                                Value = [Enum].Parse(GetType(Spur.TeethToPattern), sender.text)

                                ' SetValue receives the boxed enum and needs a public setter. On a
                                ' read-only property it throws ArgumentException, after the undo
                                ' entry has already been recorded above.
                                objProperty.SetValue(p, Value)

                                ' If the entry is a number that no member carries, for example
                                ' "7", Enum.Parse still succeeds. The box then shows "7", because
                                ' enum ToString falls back to the number.
                                iList1.Text = Value.ToString
                                ' UpdateTABs runs before ResetValues(colActive). The same pair,
                                ' followed by hiding the list and Exit Sub, closes the cases below
                                ' that end normally.
                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                ' Leaving here keeps the shared tail from resetting colActive and
                                ' hiding the list a second time.
                                Exit Sub

                            ' The gear standard is applied to every entry in the combo.
                            Case "Gear_Standard"

                                Dim Value As Spur.Standards
                                ' Gear_Standard uses the Spur.Standards enum. The Value tested
                                ' further down is the parsed member, not the entry text.
                                Value = [Enum].Parse(GetType(Spur.Standards), sender.Text)

                                ' The first component is written before the loop over the others.
                                ' If the loop throws on a later entry, the first gear already
                                ' carries the new standard.
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                ' Entries 2 to Count are cast to Spur one at a time. An entry of
                                ' another type throws InvalidCastException, and the entries before
                                ' it have already been changed by then. After the loop, p points
                                ' at the last entry.
                                If iList1.Components.Count > 1 Then
                                    ' The counter is Int16, so a Count above 32767 overflows when
                                    ' the limit is converted. With one entry the If skips the
                                    ' loop, though a loop from 2 to 1 would also run zero times.
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                ' The involute standards make no further change here. Coefficients
                                ' set by the Cycloidal branch below therefore stay after switching
                                ' back to an involute standard.
                                If Value = Spur.Standards.Coarse_Pitch_Involute_20deg _
                                or Value = Spur.Standards.Coarse_Pitch_Involute_25deg _
                                or Value = Spur.Standards.Fine_Pitch_Involute_14deg _
                                or Value = Spur.Standards.Fine_Pitch_Involute_20deg _
                                or Value = Spur.Standards.Fine_Pitch_Involute_25deg Then

                                ElseIf Value = Spur.Standards.Cycloidal Then
                                    ' The cycloidal coefficients are applied only while
                                    ' objSpurGear2 has an addendum coefficient of exactly 1. In
                                    ' that case objSpurGear1 and objSpurGear2 both get addendum
                                    ' 1.4 and clearance 0.4. Any other addendum, e.g. 1.2 typed in
                                    ' by hand, is kept. Only objSpurGear2 is tested, and the
                                    ' writes go to these two global gears, not to the entries of
                                    ' the combo.
                                    If objSpurGear2.dblAddendumCoef = 1 Then

                                        ' Worked example: objSpurGear2 has addendum 1 and
                                        ' objSpurGear1 has addendum 1.25. Both gears end with
                                        ' addendum 1.4, because only gear 2's value is tested and
                                        ' gear 1 is overwritten.
                                        objSpurGear2.dblAddendumCoef = 1.4
                                        objSpurGear1.dblAddendumCoef = 1.4

                                        ' The clearance is set to 0.4 inside the same test, so a
                                        ' hand-typed clearance on either gear is replaced whenever
                                        ' the addendum test passes.
                                        objSpurGear2.dblClearanceCoef = 0.4
                                        objSpurGear1.dblClearanceCoef = 0.4


                                    End If

                                Else

                                End If


                                ' picScreen is not refreshed in this case. The loading type and
                                ' bushing cases further down refresh it.
                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                            ' The hand is set on the first component only. The mating gear is not
                            ' flipped here, unlike Spiral_Direction in the bevel branch.
                            Case "Helix_Direction"


                                Dim Value As HelixDirection
                                ' The hand uses HelixDirection, an enum named without the Spur
                                ' qualifier that most spur cases use.
                                Value = [Enum].Parse(GetType(HelixDirection), sender.text)


                                ' Only p, still the first entry at this point, receives the hand.
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                            ' Units are applied to every entry in the combo.
                            Case "Units"


                                Dim Value As ciUnits
                                ' ciUnits is the enum that the Units case of every component
                                ' branch parses, and the Default_Units option below parses it too.
                                ' One list of unit names can therefore serve all of them.
                                Value = [Enum].Parse(GetType(ciUnits), sender.text)

                                ' The first component takes the units before the loop. A cast
                                ' failure on a later entry leaves the earlier entries already
                                ' converted.
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                ' The tabs are updated after every entry has the new units, so
                                ' they reflect the whole set.
                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            ' Face requires PRO.
                            Case "External_Internal_Rack"

                                Dim Value As Spur.ExternalInternalRack
                                ' The parse runs before the PRO check. A misspelled entry throws
                                ' here with no message. A valid Face entry is recognised by its
                                ' parsed value, not by its caption.
                                Value = [Enum].Parse(GetType(Spur.ExternalInternalRack), sender.text)
                                ' This check runs after the undo entry has been pushed onto
                                ' colUndoSpur. A refused Face choice therefore leaves that entry
                                ' in place, and the list stays open.
                                If PROMode = False And Value = Spur.ExternalInternalRack.Face Then

                                    MessageBox.Show(strPROFeature, "GearTrax", MessageBoxButtons.OK)
                                    Exit Sub

                                End If
                                ' Non-Face choices, and Face in PRO mode, reach this write. Only
                                ' the first component changes, and the other entries keep their
                                ' rack type.
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                DefaultGTX.UpdateTABs()

                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub



                            ' On spur gears, Keyway, Keyway_Position, Mounting_Bushing_Side, the
                            ' profile modifications, crowning, AGMA, ISO, DIN and the two series
                            ' settings are per gear. Each of them writes only to the first
                            ' component.
                            Case "Keyway"


                                Dim Value As HubBore.BoreKeyway
                                ' The keyway cases of every component branch parse
                                ' HubBore.BoreKeyway, so the keyway list offers the same names
                                ' whatever the component.
                                Value = [Enum].Parse(GetType(HubBore.BoreKeyway), sender.text)


                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                            Case "Keyway_Position"

                                Dim Value As KeywayPos
                                ' KeywayPos is also shared across the component branches. On spur
                                ' gears it goes to the first component alone.
                                Value = [Enum].Parse(GetType(KeywayPos), sender.text)


                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                            Case "Mounting_Bushing_Side"

                                Dim Value As HubBore.BushingSide
                                ' HubBore.BushingSide is parsed here. The bushing mounting style
                                ' further down uses a different enum, Bushing.MountingStyle.
                                Value = [Enum].Parse(GetType(HubBore.BushingSide), sender.text)


                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            ' The APL and BPL properties share the ToothProfileModification enum,
                            ' so one case serves both. objProperty already refers to whichever
                            ' name matched.
                            Case "Modification_Profile_APL_Type", "Modification_Profile_BPL_Type"

                                Dim Value As ToothProfileModification
                                ' The value goes to whichever of the two properties matched. A
                                ' pick for Modification_Profile_BPL_Type leaves the APL setting
                                ' untouched, and the reverse holds too.
                                Value = [Enum].Parse(GetType(ToothProfileModification), sender.text)

                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            ' Both crowning property names share the Spur.Crowning enum.
                            ' objProperty already points at the one that matched.
                            Case "Crowning", "Crowning_Type"

                                Dim Value As Spur.Crowning
                                ' Whichever of the two crowning names the combo carries, the same
                                ' Spur.Crowning names are accepted.
                                Value = [Enum].Parse(GetType(Spur.Crowning), sender.text)

                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            ' The tooth thickness code goes to every entry, unlike the per-gear
                            ' settings around it.
                            Case "Code_Tooth_Thickness"

                                Dim Value As Spur.ToothThicknessCode
                                ' Entries 2 onward get the same code in the loop below. An entry
                                ' that is not a Spur throws InvalidCastException at the assignment
                                ' to p.
                                Value = [Enum].Parse(GetType(Spur.ToothThicknessCode), sender.text)

                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                            ' AGMA enum names carry an "AGMA_" prefix that the list does not show.
                            ' "none" is parsed as it stands. Any other entry gets the prefix
                            ' first, so choosing 2000 parses "AGMA_2000". The box then shows the
                            ' name with the prefix removed.
                            Case "AGMA", "AGMA_Class"

                                ' The entry is compared with "none" exactly. Only that entry skips
                                ' the prefix, so a Spur.AGMA member without the AGMA_ prefix other
                                ' than "none" cannot be chosen here.
                                If sender.text = "none" Then


                                    Dim Value As Spur.AGMA
                                    ' Spur.AGMA has to contain a member named exactly "none" for
                                    ' this parse to succeed.
                                    Value = [Enum].Parse(GetType(Spur.AGMA), sender.text)
                                    objProperty.SetValue(p, Value)

                                    ' For "none", Replace finds no prefix and the box shows "none"
                                    ' unchanged.
                                    iList1.Text = Replace(Value.ToString, "AGMA_", "")

                                    ' Rows 7 onward of colSpurExpAGMA are hidden first. Then one
                                    ' block is shown, chosen by the numeric value of the enum
                                    ' member. A value above 99 shows rows 7 to 39. A value of 99
                                    ' or less shows rows 40 to Count. For example, a member worth
                                    ' 100 shows rows 7 to 39, and a member worth 12 shows rows 40
                                    ' onward. Rows 1 to 6 are never touched here. The first block
                                    ' assumes the collection holds at least 39 items.
                                    For intPos As Int16 = 7 To colSpurExpAGMA.Count
                                        ' The items are read late bound, so each must expose a
                                        ' visible member. Hiding runs up to Count, while the first
                                        ' show block stops at 39. With 50 items and a value above
                                        ' 99, rows 40 to 50 stay hidden.
                                        colSpurExpAGMA.Item(intPos).visible = False
                                    Next

                                    ' Case > 99 compares the enum's underlying number, not its
                                    ' name. Changing the numbers behind Spur.AGMA moves members
                                    ' between the two row blocks.
                                    Select Case Value

                                        Case > 99
                                            For intPos As Int16 = 7 To 39
                                                colSpurExpAGMA.Item(intPos).visible = True
                                            Next


                                        Case Else
                                            For intPos As Int16 = 40 To colSpurExpAGMA.Count
                                                colSpurExpAGMA.Item(intPos).visible = True
                                            Next
                                    End Select

                                Else
                                    ' This uses the same row logic as the "none" path; only the
                                    ' string passed to Enum.Parse differs. A change to the row
                                    ' ranges has to be made in both places.
                                    Dim Value As Spur.AGMA
                                    ' Example: the entry "2000" is parsed as "AGMA_2000". If
                                    ' Spur.AGMA has no such member, ArgumentException is thrown
                                    ' before any row visibility changes.
                                    Value = [Enum].Parse(GetType(Spur.AGMA), "AGMA_" & sender.text)
                                    objProperty.SetValue(p, Value)

                                    'textbox will show only the class number i.e 2000
                                    iList1.Text = Replace(Value.ToString, "AGMA_", "")

                                    For intPos As Int16 = 7 To colSpurExpAGMA.Count
                                        colSpurExpAGMA.Item(intPos).visible = False
                                    Next

                                    ' The same threshold of 99 is used as in the "none" path,
                                    ' applied to the prefixed member's number.
                                    Select Case Value

                                        Case > 99
                                            For intPos As Int16 = 7 To 39
                                                colSpurExpAGMA.Item(intPos).visible = True
                                            Next


                                        Case Else
                                            For intPos As Int16 = 40 To colSpurExpAGMA.Count
                                                colSpurExpAGMA.Item(intPos).visible = True
                                            Next
                                    End Select

                                End If

                                ' Both the "none" path and the prefixed path reach this common
                                ' close.
                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            ' Either property name reaches this case. The parse uses Spur.ISO1328
                            ' whichever name matched, so both properties must be of that enum type
                            ' for SetValue to accept the value.
                            Case "ISO1328", "Accuracy_Grade_ISO"

                                Dim Value As Spur.ISO1328
                                Value = [Enum].Parse(GetType(Spur.ISO1328), sender.text)

                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            ' DIN and Gear_Tooth_Quality share Spur.DIN in the same way, and the
                            ' write goes to the first component only.
                            Case "DIN", "Gear_Tooth_Quality"

                                Dim Value As Spur.DIN
                                Value = [Enum].Parse(GetType(Spur.DIN), sender.text)

                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            ' The allowance series is parsed as Spur.DINAllowanceSeries. The
                            ' tolerance series in the next case is stored as raw text.
                            Case "Series_Allowance"

                                Dim Value As Spur.DINAllowanceSeries
                                Value = [Enum].Parse(GetType(Spur.DINAllowanceSeries), sender.text)

                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            ' The text is stored as it is, without parsing, so the
                            ' Series_Tolerance property must be a String. PropertyInfo.SetValue
                            ' does not convert types and throws ArgumentException on a mismatch.
                            Case "Series_Tolerance"

                                objProperty.SetValue(p, sender.text)
                                ' The combo shows exactly what was picked, with no round trip
                                ' through an enum.
                                iList1.Text = sender.text

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            ' The loading type is applied to every entry and feeds the sizing
                            ' calculation below.
                            Case "LoadingType"


                                Dim Value As LoadingType
                                ' LoadingType is an enum named without a Spur qualifier. The same
                                ' Value is written to every entry below.
                                Value = [Enum].Parse(GetType(LoadingType), sender.text)


                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                ' Both sizing objects are recalculated before ResetSizingValues
                                ' runs, so the sizing boxes show results for the new loading type.
                                ' picScreen is repainted after that.
                                objSpurSizingp.Recalculate()
                                objSpurSizingg.Recalculate()
                                ' ResetSizingValues runs after both recalculations and before
                                ' UpdateTABs and ResetValues(colActive), so the sizing boxes are
                                ' filled first.
                                ResetSizingValues()


                                ' Refresh repaints picScreen at once instead of waiting for the
                                ' next paint message, so the new loading type shows before the
                                ' list closes.
                                frmGearTrax.picScreen.Refresh()

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            ' The bushing mounting style goes to every entry and the graphic is
                            ' repainted immediately. Mounting_Bushing_Side above stays per gear.
                            Case "Mounting_Split_Taper_Bushing"

                                Dim Value As Bushing.MountingStyle
                                ' Bushing.MountingStyle is the mounting style enum that every
                                ' component branch uses for this property.
                                Value = [Enum].Parse(GetType(Bushing.MountingStyle), sender.text)

                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If


                                ' The graphic is repainted after every entry has the new mounting
                                ' style.
                                frmGearTrax.picScreen.Refresh()

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                        End Select

                    End If

                Next

            ElseIf TypeOf iList1.Components(1) Is Bevel Then

                ' Bevel branch. It uses the same lookup and undo pattern as spur, with entries
                ' pushed onto colUndoBevel.
                Dim p As Bevel = iList1.Components(1)

                ' The bevel lookup mirrors the spur one. A PropertyName that is not a public Bevel
                ' property records nothing and ends in the shared tail.
                For Each objProperty As Reflection.PropertyInfo In GetType(Bevel).GetProperties()

                    If objProperty.Name = iList1.PropertyName Then


                        Dim objUndoRedo As New UndoRedoItem


                        With objUndoRedo
                            If .strPropertyName <> iList1.PropertyName Then
                                .strPropertyName = iList1.PropertyName
                                .strPropertyValue = objProperty.GetValue(p)
                                For Each c As Object In iList1.Components
                                    .Components.Add(c)
                                Next
                                ' Bevel entries go onto colUndoBevel, separate from the spur
                                ' stack.
                                DefaultGTX.colUndoBevel.Add(objUndoRedo)
                            End If

                        End With

                        Select Case iList1.PropertyName


                            ' The DIN allowance series goes to every entry. The tolerance series
                            ' in the next case goes to the first entry only.
                            Case "DIN3967_AllowanceSeries"

                                Dim Value As Bevel.DINAllowanceSeries
                                ' Bevel.DINAllowanceSeries is its own enum, separate from the spur
                                ' one, so the two lists may hold different names.
                                Value = [Enum].Parse(GetType(Bevel.DINAllowanceSeries), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False
                                Exit Sub


                            Case "DIN3967_ToleranceSeries"

                                Dim Value As Bevel.DINToleranceSeries
                                Value = [Enum].Parse(GetType(Bevel.DINToleranceSeries), sender.text)
                                ' Only p, the first entry, gets the tolerance series.
                                objProperty.SetValue(p, Value)

                                iList1.Text = Value.ToString

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            ' Bevel type, manufacturing method, AGMA class, units,
                            ' Teeth_To_Pattern and lead crowning are applied to every entry of the
                            ' bevel set.
                            Case "Bevel_Type"


                                Dim Value As Bevel.BevelType
                                ' The bevel type goes to the first entry and then to entries 2
                                ' onward. A non-Bevel entry throws InvalidCastException at the
                                ' cast inside the loop.
                                Value = [Enum].Parse(GetType(Bevel.BevelType), sender.text)
                                objProperty.SetValue(p, Value)

                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False
                                Exit Sub

                            Case "Manufacturing_Method"


                                Dim Value As Bevel.ManuFacturingMethod
                                ' Note the type name Bevel.ManuFacturingMethod with a capital F. A
                                ' reference to it must use that exact spelling.
                                Value = [Enum].Parse(GetType(Bevel.ManuFacturingMethod), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "AGMA_Class"


                                Dim Value As Bevel.AGMA
                                ' Unlike the spur AGMA cases, this entry is parsed as it stands.
                                ' No prefix is added and no rows are shown or hidden, so the bevel
                                ' list must carry full member names.
                                Value = [Enum].Parse(GetType(Bevel.AGMA), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            ' The spiral hand is mirrored. The first entry gets the chosen hand
                            ' and every other entry gets the opposite. Choosing Left_hand sets the
                            ' others to Right_Hand. Any other value, Right_Hand included, sets
                            ' them to Left_hand.
                            Case "Spiral_Direction"


                                Dim Value As Bevel.SpiralDirection
                                ' The chosen hand goes to the first entry before the mirroring
                                ' loop below runs.
                                Value = [Enum].Parse(GetType(Bevel.SpiralDirection), sender.text)
                                objProperty.SetValue(p, Value)

                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        ' Worked example: with three entries and Right_Hand
                                        ' picked, entry 1 gets Right_Hand and entries 2 and 3 both
                                        ' get Left_hand. With Left_hand picked, entries 2 and 3
                                        ' get Right_Hand.
                                        If Value = Bevel.SpiralDirection.Left_hand Then
                                            objProperty.SetValue(p, Bevel.SpiralDirection.Right_Hand)
                                        Else
                                            objProperty.SetValue(p, Bevel.SpiralDirection.Left_hand)
                                        End If
                                    Next
                                End If


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Units"


                                Dim Value As ciUnits
                                ' Bevel units follow the same pattern as spur, applied to the
                                ' first entry and then to the rest.
                                Value = [Enum].Parse(GetType(ciUnits), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                            Case "Teeth_To_Pattern"

                                Dim Value As Bevel.TeethToPattern
                                ' On bevels Teeth_To_Pattern is applied to every entry. The spur
                                ' case above writes only the first component.
                                Value = [Enum].Parse(GetType(Bevel.TeethToPattern), sender.text)
                                objProperty.SetValue(p, Value)

                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Lead_Crowning_Type"

                                Dim Value As Bevel.Crowning
                                ' The lead crowning type goes to every entry of the bevel set
                                ' through the loop below.
                                Value = [Enum].Parse(GetType(Bevel.Crowning), sender.text)
                                objProperty.SetValue(p, Value)

                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            ' On bevel gears, Keyway, Keyway_Position and Mounting_Bushing_Side
                            ' write to the first component only.
                            Case "Keyway"


                                Dim Value As HubBore.BoreKeyway
                                ' The keyway goes to the first component only. The other gear of
                                ' the set keeps its own keyway.
                                Value = [Enum].Parse(GetType(HubBore.BoreKeyway), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                            Case "Keyway_Position"

                                Dim Value As KeywayPos
                                ' Like Keyway, the keyway position is a per-gear setting on
                                ' bevels.
                                Value = [Enum].Parse(GetType(KeywayPos), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                            Case "Mounting_Bushing_Side"

                                Dim Value As HubBore.BushingSide
                                ' The bushing side is written to p alone, while the mounting style
                                ' in the next case goes to every entry.
                                Value = [Enum].Parse(GetType(HubBore.BushingSide), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub



                            Case "Mounting_Split_Taper_Bushing"

                                Dim Value As Bushing.MountingStyle
                                ' The mounting style is applied to all bevel entries, and the
                                ' graphic is then refreshed.
                                Value = [Enum].Parse(GetType(Bushing.MountingStyle), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If


                                ' The repaint comes before UpdateTABs and the reset, matching the
                                ' spur bushing case.
                                frmGearTrax.picScreen.Refresh()


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                        End Select

                    End If

                Next

            ElseIf TypeOf iList1.Components(1) Is Sprocket Then

                ' Sprocket branch. Every case here applies the value to all entries in the combo,
                ' hub and keyway settings included.
                Dim p As Sprocket = iList1.Components(1)

                ' The sprocket lookup mirrors the others. An unmatched PropertyName falls through
                ' to the shared tail.
                For Each objProperty As Reflection.PropertyInfo In GetType(Sprocket).GetProperties()

                    If objProperty.Name = iList1.PropertyName Then


                        Dim objUndoRedo As New UndoRedoItem


                        With objUndoRedo
                            If .strPropertyName <> iList1.PropertyName Then
                                .strPropertyName = iList1.PropertyName
                                .strPropertyValue = objProperty.GetValue(p)
                                For Each c As Object In iList1.Components
                                    .Components.Add(c)
                                Next
                                ' Sprocket entries go onto colUndoSprockets.
                                DefaultGTX.colUndoSprockets.Add(objUndoRedo)
                            End If

                        End With

                        Select Case iList1.PropertyName


                            Case "Chain_Number"

                                Dim Value As Sprocket.ChainNumber
                                ' The chain number goes to every entry before the read-only state
                                ' of the dimension boxes is worked out.
                                Value = [Enum].Parse(GetType(Sprocket.ChainNumber), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                ' The chain dimension boxes follow the chain number. When the
                                ' parsed value's underlying number is 0, the pitch, roller
                                ' diameter, width and chamfer boxes become editable. Any other
                                ' chain number makes them read-only. The scan covers all of
                                ' colControlsSprocket and matches boxes by PropertyName, so a
                                ' renamed property drops out of this rule.
                                Dim lControls As TextBoxKC
                                ' The scan covers colControlsSprocket, the sprocket screen's own
                                ' collection, rather than colActive. Items that are not TextBoxKC
                                ' are skipped.
                                For Each _item As Object In colControlsSprocket
                                    If (TypeOf _item Is TextBoxKC) Then
                                        ' The TypeOf test just above guarantees this assignment
                                        ' succeeds.
                                        lControls = _item

                                        Select Case lControls.PropertyName
                                            Case "Chain_Pitch", "Roller_Diameter", "Sprocket_Width", "Sprocket_Chamfer_Width", "Sprocket_Chamfer_Depth"

                                                ' Value = 0 compares the enum's underlying number
                                                ' with 0. A chain number whose member is worth 0
                                                ' unlocks the five boxes for typing. Picking a
                                                ' member worth 40 locks them again.
                                                If Value = 0 Then
                                                    lControls.IsReadOnly = False

                                                Else
                                                    lControls.IsReadOnly = True
                                                End If

                                        End Select

                                    End If

                                Next


                                ' The tabs are updated after the read-only states change, so they
                                ' reflect the new locking.
                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Chain_Series"


                                Dim Value As Sprocket.Series
                                ' The chain series is applied to every entry. It has no effect on
                                ' the read-only state of the dimension boxes.
                                Value = [Enum].Parse(GetType(Sprocket.Series), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Units"


                                Dim Value As ciUnits
                                ' Sprocket units go to all entries in the same way as the other
                                ' branches.
                                Value = [Enum].Parse(GetType(ciUnits), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Keyway"


                                Dim Value As HubBore.BoreKeyway
                                ' On sprockets the keyway goes to every entry, unlike on spur and
                                ' bevel gears, where it is per gear.
                                Value = [Enum].Parse(GetType(HubBore.BoreKeyway), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Keyway_Position"


                                Dim Value As KeywayPos
                                ' The keyway position is also shared across all sprocket entries.
                                Value = [Enum].Parse(GetType(KeywayPos), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                            Case "Mounting_Bushing_Side"

                                Dim Value As HubBore.BushingSide
                                Value = [Enum].Parse(GetType(HubBore.BushingSide), sender.text)
                                ' The bushing side goes to every sprocket entry, whereas spur and
                                ' bevel keep it per gear.
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False
                                Exit Sub

                            Case "Mounting_Split_Taper_Bushing"

                                Dim Value As Bushing.MountingStyle
                                ' The mounting style is written to all entries before the repaint.
                                Value = [Enum].Parse(GetType(Bushing.MountingStyle), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If


                                ' picScreen is redrawn immediately so the new mounting shows.
                                frmGearTrax.picScreen.Refresh()


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Teeth_To_Pattern"


                                Dim Value As Sprocket.TeethToPattern
                                ' Sprocket.TeethToPattern is parsed and written to all entries. No
                                ' repaint follows.
                                Value = [Enum].Parse(GetType(Sprocket.TeethToPattern), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                        End Select

                    End If

                Next

            ElseIf TypeOf iList1.Components(1) Is BeltPulley Then

                ' Belt pulley branch. Every case here applies the value to all entries in the
                ' combo.
                Dim p As BeltPulley = iList1.Components(1)

                ' The belt pulley lookup follows the same pattern. An unmatched PropertyName goes
                ' to the shared tail.
                For Each objProperty As Reflection.PropertyInfo In GetType(BeltPulley).GetProperties()

                    If objProperty.Name = iList1.PropertyName Then


                        Dim objUndoRedo As New UndoRedoItem


                        With objUndoRedo
                            If .strPropertyName <> iList1.PropertyName Then
                                .strPropertyName = iList1.PropertyName
                                .strPropertyValue = objProperty.GetValue(p)
                                For Each c As Object In iList1.Components
                                    .Components.Add(c)
                                Next
                                ' Belt pulley entries go onto colUndoBeltPulleys.
                                DefaultGTX.colUndoBeltPulleys.Add(objUndoRedo)
                            End If

                        End With

                        Select Case iList1.PropertyName


                            Case "Units"

                                Dim Value As ciUnits
                                ' The units go to the first pulley and then to entries 2 onward,
                                ' which are cast to BeltPulley.
                                Value = [Enum].Parse(GetType(ciUnits), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False
                                Exit Sub


                            Case "Belt_Section"

                                Dim Value As BeltPulley.BeltType
                                ' Belt_Section is parsed as BeltPulley.BeltType. The property name
                                ' and the enum name differ, so a renamed enum changes only the
                                ' GetType argument here.
                                Value = [Enum].Parse(GetType(BeltPulley.BeltType), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Keyway"

                                Dim Value As HubBore.BoreKeyway
                                ' On belt pulleys the keyway goes to every entry.
                                Value = [Enum].Parse(GetType(HubBore.BoreKeyway), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Keyway_Position"


                                Dim Value As KeywayPos
                                ' The keyway position is shared across all pulleys.
                                Value = [Enum].Parse(GetType(KeywayPos), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                            Case "Mounting_Bushing_Side"

                                Dim Value As HubBore.BushingSide
                                ' The bushing side is written to every pulley entry.
                                Value = [Enum].Parse(GetType(HubBore.BushingSide), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Mounting_Split_Taper_Bushing"

                                Dim Value As Bushing.MountingStyle
                                ' The mounting style is applied to all pulleys and then repainted.
                                Value = [Enum].Parse(GetType(Bushing.MountingStyle), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If


                                ' The graphic is refreshed before UpdateTABs.
                                frmGearTrax.picScreen.Refresh()


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                        End Select

                    End If

                Next

            ElseIf TypeOf iList1.Components(1) Is GearBelt Then

                ' Timing belt branch. Every case applies the value to all entries, except
                ' Belt_Width.
                Dim p As GearBelt = iList1.Components(1)

                ' The timing belt lookup follows the same pattern.
                For Each objProperty As Reflection.PropertyInfo In GetType(GearBelt).GetProperties()

                    If objProperty.Name = iList1.PropertyName Then


                        Dim objUndoRedo As New UndoRedoItem


                        With objUndoRedo
                            If .strPropertyName <> iList1.PropertyName Then
                                .strPropertyName = iList1.PropertyName
                                .strPropertyValue = objProperty.GetValue(p)
                                For Each c As Object In iList1.Components
                                    .Components.Add(c)
                                Next
                                ' Timing belt entries go onto colUndoGearBelt.
                                DefaultGTX.colUndoGearBelt.Add(objUndoRedo)
                            End If

                        End With

                        Select Case iList1.PropertyName


                            Case "Units"

                                Dim Value As ciUnits
                                ' The units go to every belt entry.
                                Value = [Enum].Parse(GetType(ciUnits), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False
                                Exit Sub

                            Case "Belt_Pitch"

                                Dim Value As BeltPitch
                                ' The pitch is written to every entry before the width list is
                                ' rebuilt, so the rebuild sees the new pitch.
                                Value = [Enum].Parse(GetType(BeltPitch), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                ' The width combo is found by position. Item 8 of
                                ' colControlsGearBelt must be the ComboBoxKC for belt widths;
                                ' otherwise this cast throws or a different control gets cleared.
                                Dim CBOwidths As ComboBoxKC = colControlsGearBelt.Item(8)
                                ' The items are cleared first, so a pitch with no widths leaves
                                ' nothing to pick. The combo's own text is not cleared here.
                                CBOwidths.Items.Clear()

                                ' The width list is rebuilt from objGearBelt01.BeltWidths, which
                                ' is read after the new pitch has been written. When BeltWidths is
                                ' Nothing, the combo is left empty.
                                If Not objGearBelt01.BeltWidths Is Nothing Then

                                    ' Each element of BeltWidths is converted to String by the For
                                    ' Each and added in the order BeltWidths yields them.
                                    ' objGearBelt01 is a global belt, so the list follows that
                                    ' belt's pitch whichever entries the combo holds.
                                    For Each str As String In objGearBelt01.BeltWidths
                                        CBOwidths.Items.Add(str)

                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False
                                Exit Sub

                            ' The width is stored as raw text on the first component only. The
                            ' property must be a String for SetValue to accept it.
                            Case "Belt_Width"

                                ' No parse takes place, so the raw width text reaches the
                                ' property. A non-String property throws ArgumentException from
                                ' SetValue.
                                objProperty.SetValue(p, sender.text)
                                iList1.Text = sender.text

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Flange_Creation"

                                Dim Value As GearBelt.FlangeCreation
                                ' The flange creation choice goes to every belt entry.
                                Value = [Enum].Parse(GetType(GearBelt.FlangeCreation), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                            Case "Teeth_To_Pattern"

                                Dim Value As GearBelt.TeethToPattern
                                ' GearBelt.TeethToPattern is written to every entry.
                                Value = [Enum].Parse(GetType(GearBelt.TeethToPattern), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False
                                Exit Sub

                            Case "Keyway"

                                Dim Value As HubBore.BoreKeyway
                                ' On timing belts the keyway goes to every entry.
                                Value = [Enum].Parse(GetType(HubBore.BoreKeyway), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Keyway_Position"

                                Dim Value As KeywayPos
                                ' The keyway position is shared across all entries.
                                Value = [Enum].Parse(GetType(KeywayPos), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                            Case "Mounting_Bushing_Side"

                                Dim Value As HubBore.BushingSide
                                ' The bushing side is written to every belt entry.
                                Value = [Enum].Parse(GetType(HubBore.BushingSide), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Mounting_Split_Taper_Bushing"

                                Dim Value As Bushing.MountingStyle
                                ' The mounting style goes to all entries, followed by a repaint.
                                Value = [Enum].Parse(GetType(Bushing.MountingStyle), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If


                                frmGearTrax.picScreen.Refresh()


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                        End Select

                    End If

                Next

            ElseIf TypeOf iList1.Components(1) Is WormGearSet Then

                ' Worm set branch. Most cases apply the value to every entry. Keyway and
                ' Keyway_Worm are the exceptions and write to the first component only.
                Dim p As WormGearSet = iList1.Components(1)

                ' The worm set lookup follows the same pattern. An unmatched PropertyName reaches
                ' the shared tail.
                For Each objProperty As Reflection.PropertyInfo In GetType(WormGearSet).GetProperties()

                    If objProperty.Name = iList1.PropertyName Then


                        Dim objUndoRedo As New UndoRedoItem


                        With objUndoRedo
                            If .strPropertyName <> iList1.PropertyName Then
                                .strPropertyName = iList1.PropertyName
                                .strPropertyValue = objProperty.GetValue(p)
                                For Each c As Object In iList1.Components
                                    .Components.Add(c)
                                Next
                                ' Worm set entries go onto colUndoWGS.
                                DefaultGTX.colUndoWGS.Add(objUndoRedo)
                            End If

                        End With

                        Select Case iList1.PropertyName


                            Case "Gear_Standard"

                                Dim Value As WormGearSet.Standards
                                ' WormGearSet.Standards is a separate enum from Spur.Standards.
                                ' Its names come from the worm set type.
                                Value = [Enum].Parse(GetType(WormGearSet.Standards), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Gear_System"

                                Dim Value As WormGearSet.GearSystem
                                ' The gear system is written to every entry of the worm set.
                                Value = [Enum].Parse(GetType(WormGearSet.GearSystem), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If
                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "DIN_3972_Profile"

                                Dim Value As WormGearSet.DIN3972Profiles
                                ' The DIN 3972 profile is shared by all entries.
                                Value = [Enum].Parse(GetType(WormGearSet.DIN3972Profiles), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Enveloping_System"

                                Dim Value As WormGearSet.Enveloping
                                ' The enveloping system goes to every entry.
                                Value = [Enum].Parse(GetType(WormGearSet.Enveloping), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Units"

                                Dim Value As ciUnits
                                ' Worm set units follow the all-entries pattern.
                                Value = [Enum].Parse(GetType(ciUnits), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Direction_Gear"

                                Dim Value As WormGearSet.Direction
                                ' The direction is applied to every entry, with no mirroring of
                                ' the kind the bevel spiral direction uses.
                                Value = [Enum].Parse(GetType(WormGearSet.Direction), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Keyway"


                                ' Keyway and Keyway_Worm both parse HubBore.BoreKeyway. Each case
                                ' writes only the property that matched, so a Keyway_Worm pick
                                ' leaves Keyway unchanged, and the reverse holds too.
                                Dim Value As HubBore.BoreKeyway
                                Value = [Enum].Parse(GetType(HubBore.BoreKeyway), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Keyway_Worm"

                                Dim Value As HubBore.BoreKeyway
                                ' The worm's keyway goes to the first component only.
                                Value = [Enum].Parse(GetType(HubBore.BoreKeyway), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                            Case "Keyway_Position"

                                Dim Value As KeywayPos
                                ' Unlike Keyway, the keyway position goes to every worm set entry.
                                Value = [Enum].Parse(GetType(KeywayPos), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                            Case "Mounting_Bushing_Side"

                                Dim Value As HubBore.BushingSide
                                ' The bushing side is written to every worm set entry.
                                Value = [Enum].Parse(GetType(HubBore.BushingSide), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Mounting_Split_Taper_Bushing"

                                Dim Value As Bushing.MountingStyle
                                ' The mounting style goes to all entries and is repainted below.
                                Value = [Enum].Parse(GetType(Bushing.MountingStyle), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If


                                frmGearTrax.picScreen.Refresh()


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Wheel_Cut_Method"

                                Dim Value As WormGearSet.CutMethod
                                ' The parse runs before the PRO check, so a misspelled entry
                                ' throws with no message.
                                Value = [Enum].Parse(GetType(WormGearSet.CutMethod), sender.text)

                                ' Cavity cutting requires PRO. The refusal comes after the undo
                                ' entry has been pushed onto colUndoWGS, and it leaves the list
                                ' open.
                                If PROMode = False And Value = WormGearSet.CutMethod.Cavity Then
                                    MessageBox.Show(strPROFeature, "GearTrax", MessageBoxButtons.OK)
                                    Exit Sub
                                End If
                                ' The cut method is written to the first entry and then to the
                                ' rest.
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                ' The graphic is refreshed once every entry has the new cut
                                ' method.
                                frmGearTrax.picScreen.Refresh()

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Teeth_To_Pattern"


                                Dim Value As WormGearSet.TeethToPattern
                                ' Teeth_To_Pattern on the worm set goes to every entry and is
                                ' followed by a repaint.
                                Value = [Enum].Parse(GetType(WormGearSet.TeethToPattern), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                frmGearTrax.picScreen.Refresh()

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                            Case "Create_Worm_and_or_Wheel"

                                Dim Value As WormGearSet.CreateWormWheel
                                ' WormGearSet.CreateWormWheel is parsed and written to every
                                ' entry.
                                Value = [Enum].Parse(GetType(WormGearSet.CreateWormWheel), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                iList1.Text = Value.ToString


                                ' The repaint follows the text update, so picScreen draws with the
                                ' new creation choice.
                                frmGearTrax.picScreen.Refresh()

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                        End Select

                    End If

                Next

            ElseIf TypeOf iList1.Components(1) Is SplineExternal Then

                ' External spline branch. The combo may hold a SplineInternal next to the external
                ' spline, and the loops below handle both types.
                Dim p As SplineExternal = iList1.Components(1)

                ' The external spline lookup matches against SplineExternal's public properties
                ' only. Entries of other types are handled inside the cases.
                For Each objProperty As Reflection.PropertyInfo In GetType(SplineExternal).GetProperties()

                    If objProperty.Name = iList1.PropertyName Then


                        Dim objUndoRedo As New UndoRedoItem


                        With objUndoRedo
                            If .strPropertyName <> iList1.PropertyName Then
                                .strPropertyName = iList1.PropertyName
                                .strPropertyValue = objProperty.GetValue(p)
                                For Each c As Object In iList1.Components
                                    .Components.Add(c)
                                Next
                                ' External spline entries go onto colUndoSplines.
                                DefaultGTX.colUndoSplines.Add(objUndoRedo)
                            End If

                        End With

                        Select Case iList1.PropertyName


                            Case "Spline_Gages_EXT"

                                Dim Value As SplineExternal.CADCreatingGoNoGo
                                ' The gage choice goes to the first component only.
                                ' SplineExternal.CADCreatingGoNoGo is separate from the internal
                                ' enum of the same name.
                                Value = [Enum].Parse(GetType(SplineExternal.CADCreatingGoNoGo), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Units"

                                Dim Value As ciUnits
                                Value = [Enum].Parse(GetType(ciUnits), sender.text)
                                objProperty.SetValue(p, Value)
                                ' The first component, an external spline, takes the units before
                                ' the mixed loop below.
                                iList1.Text = Value.ToString

                                ' Entries 2 onward may be SplineInternal. For those, the property
                                ' is looked up by the same name on SplineInternal and set to the
                                ' same Value. If SplineInternal has no property of that name, the
                                ' entry is skipped without notice. If that property's type differs
                                ' from Value's type, SetValue throws. All other entries are cast
                                ' to SplineExternal.
                                If iList1.Components.Count > 1 Then

                                    For i As Int16 = 2 To iList1.Components.Count
                                        ' The type is tested for each entry in turn, so the combo
                                        ' may mix external and internal splines in any order after
                                        ' the first.
                                        If TypeOf iList1.Components(i) Is SplineInternal Then
                                            ' The internal property list is fetched once per
                                            ' internal entry, and the inner loop keeps scanning
                                            ' after a match.
                                            For Each InternalProperty As Reflection.PropertyInfo In GetType(SplineInternal).GetProperties()

                                                If InternalProperty.Name = iList1.PropertyName Then
                                                    ' tempP holds the entry as a SplineInternal, so
                                                    ' SetValue gets an object of InternalProperty's
                                                    ' declaring type. Passing an object of another type
                                                    ' to that PropertyInfo would throw TargetException.
                                                    Dim tempP As SplineInternal = iList1.Components(i)
                                                    InternalProperty.SetValue(tempP, Value)

                                                End If

                                            Next
                                        Else
                                            ' Any entry that is not a SplineInternal is cast to
                                            ' SplineExternal here. Any other type throws
                                            ' InvalidCastException.
                                            p = iList1.Components(i)
                                            objProperty.SetValue(p, Value)
                                        End If


                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                            ' The standard goes to every entry, with the same external and
                            ' internal handling as Units.
                            Case "Standard"

                                Dim Value As SplineInherit.InternationalStandard
                                ' InternationalStandard belongs to SplineInherit, so the same
                                ' Value fits the matching property on both external and internal
                                ' entries.
                                Value = [Enum].Parse(GetType(SplineInherit.InternationalStandard), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then

                                    For i As Int16 = 2 To iList1.Components.Count
                                        If TypeOf iList1.Components(i) Is SplineInternal Then
                                            For Each InternalProperty As Reflection.PropertyInfo In GetType(SplineInternal).GetProperties()

                                                If InternalProperty.Name = iList1.PropertyName Then
                                                    Dim tempP As SplineInternal = iList1.Components(i)
                                                    InternalProperty.SetValue(tempP, Value)

                                                End If

                                            Next
                                        Else
                                            p = iList1.Components(i)
                                            objProperty.SetValue(p, Value)
                                        End If


                                    Next
                                End If


                                ' The tolerance and fit combos are set up from the global
                                ' objSplineEXT, not from p. For each standard, PropertyName
                                ' decides which property the control edits from now on, and the
                                ' item list is refilled. Enum values are added as objects, so each
                                ' item shows its member name.
                                Select Case objSplineEXT.Standard
                                    ' The Select reads objSplineEXT.Standard after the writes
                                    ' above. The combos follow the new standard only when
                                    ' objSplineEXT is one of the entries just written.
                                    Case SplineInherit.InternationalStandard.ANSI_Diametral_B92_1_1996
                                        ' The combos' PropertyName is changed here. The next pick
                                        ' from cboClassINT arrives in this handler as
                                        ' "Tolerance_Class" and is handled by the internal branch
                                        ' case of that name.
                                        cboClassINT.PropertyName = "Tolerance_Class"
                                        cboClassINT.Items.Clear()
                                        For Each strItem In System.Enum.GetValues(GetType(SplineInternal.enumTolerance_Class))
                                            cboClassINT.Items.Add(strItem)
                                        Next

                                        cboClassEXT.PropertyName = "Tolerance_Class"
                                        cboClassEXT.Items.Clear()
                                        For Each strItem In System.Enum.GetValues(GetType(SplineExternal.enumTolerance_Class))
                                            cboClassEXT.Items.Add(strItem)
                                        Next

                                        ' For the internal spline, the ANSI fit class offers the
                                        ' single entry "H".
                                        cboFitClassINT.PropertyName = "Spline_INT_Fit_Class_ANSI"
                                        cboFitClassINT.Items.Clear()
                                        ' No internal branch case is named
                                        ' Spline_INT_Fit_Class_ANSI. A pick from this combo
                                        ' therefore writes nothing and ends in the shared tail.
                                        cboFitClassINT.Items.Add("H")

                                        ' The external fit combo gets "intClassFitANSI". The
                                        ' external case of that name parses the pick as
                                        ' SplineExternal.enmSplineFitClass.
                                        cboFitClassEXT.PropertyName = "intClassFitANSI"
                                        cboFitClassEXT.Items.Clear()
                                        For Each strItem In System.Enum.GetValues(GetType(SplineExternal.enmSplineFitClass))
                                            cboFitClassEXT.Items.Add(strItem)
                                        Next

                                        ' The ANSI labels say "Class". The DIN case changes them
                                        ' to "Grade" and "Deviation".
                                        lblSplineToleranceClass.Text = "Tolerance Class:"
                                        lblSplineFitClass.Text = "Fit Class:"
                                    ' The ANSI module setup repeats the diametral combo setup
                                    ' exactly. The two differ only in the txtA* bindings further
                                    ' down.
                                    Case SplineInherit.InternationalStandard.ANSI_Module_B92_2M_1980_R1989
                                        cboClassINT.PropertyName = "Tolerance_Class"
                                        cboClassINT.Items.Clear()
                                        For Each strItem In System.Enum.GetValues(GetType(SplineInternal.enumTolerance_Class))
                                            cboClassINT.Items.Add(strItem)
                                        Next

                                        cboClassEXT.PropertyName = "Tolerance_Class"

                                        cboClassEXT.Items.Clear()
                                        For Each strItem In System.Enum.GetValues(GetType(SplineExternal.enumTolerance_Class))
                                            cboClassEXT.Items.Add(strItem)
                                        Next

                                        cboFitClassINT.PropertyName = "Spline_INT_Fit_Class_ANSI"
                                        cboFitClassINT.Items.Clear()
                                        cboFitClassINT.Items.Add("H")

                                        cboFitClassEXT.PropertyName = "intClassFitANSI"
                                        cboFitClassEXT.Items.Clear()
                                        For Each strItem In System.Enum.GetValues(GetType(SplineExternal.enmSplineFitClass))
                                            cboFitClassEXT.Items.Add(strItem)
                                        Next

                                        lblSplineToleranceClass.Text = "Tolerance Class:"
                                        lblSplineFitClass.Text = "Fit Class:"

                                        ' Only ANSI module and DIN point the six txtA* boxes at
                                        ' new properties. ANSI diametral, JIS and SAE leave them
                                        ' bound to whatever properties the previously chosen
                                        ' standard set.
                                        txtAee.PropertyName = "H"
                                        ' These strings are property names that the boxes read.
                                        ' "H" on txtAee is used here as a property name.
                                        txtAeiE.PropertyName = "TotalTolerance_um"
                                        txtAei.PropertyName = "MinEffectiveClearance_um"

                                        txtAse.PropertyName = "As_um"
                                        txtAseE.PropertyName = "TotalTolerance_um"
                                        txtAsi.PropertyName = "MinEffectiveClearance_um"


                                    ' DIN 5482 and DIN 5480 share one setup.
                                    Case SplineInherit.InternationalStandard.DIN_5482, SplineInherit.InternationalStandard.DIN_5480

                                        ' Both class combos now carry "Tolerance_Grade". The
                                        ' internal and external cases of that name write
                                        ' objSplineINT and objSplineEXT directly.
                                        cboClassINT.PropertyName = "Tolerance_Grade"
                                        cboClassINT.Items.Clear()
                                        ' The DIN grades are offered as the strings "4" to "12",
                                        ' nine entries. The Tolerance_Grade case stores them
                                        ' without parsing.
                                        For intGrade As Int16 = 4 To 12
                                            ' The items are plain strings from "4" to "12", unlike
                                            ' the enum objects the other standards add.
                                            cboClassINT.Items.Add(intGrade.ToString)
                                        Next

                                        cboClassEXT.PropertyName = "Tolerance_Grade"
                                        cboClassEXT.Items.Clear()
                                        For intGrade As Int16 = 4 To 12
                                            cboClassEXT.Items.Add(intGrade.ToString)
                                        Next

                                        ' The internal and external deviation lists come from
                                        ' separate enums, SplineInternal.enmTolerance_Position and
                                        ' SplineExternal.enmTolerance_Position.
                                        cboFitClassINT.PropertyName = "Deviation"
                                        cboFitClassINT.Items.Clear()
                                        For Each strItem In System.Enum.GetValues(GetType(SplineInternal.enmTolerance_Position))
                                            cboFitClassINT.Items.Add(strItem)
                                        Next

                                        cboFitClassEXT.PropertyName = "Deviation"
                                        cboFitClassEXT.Items.Clear()
                                        For Each strItem In System.Enum.GetValues(GetType(SplineExternal.enmTolerance_Position))
                                            cboFitClassEXT.Items.Add(strItem)
                                        Next

                                        lblSplineToleranceClass.Text = "Tolerance Grade:"
                                        lblSplineFitClass.Text = "Deviation:"

                                        ' Under DIN the boxes read Tact_um, Teff_um, Ae_um and
                                        ' As_um. As_um on txtAse is the one binding the ANSI
                                        ' module case shares.
                                        txtAee.PropertyName = "Tact_um"
                                        txtAeiE.PropertyName = "Teff_um"
                                        txtAei.PropertyName = "Ae_um"

                                        txtAse.PropertyName = "As_um"
                                        txtAseE.PropertyName = "Teff_um"
                                        txtAsi.PropertyName = "Tact_um"

                                    ' JIS reuses the ANSI internal fit property name and the
                                    ' single "H" entry. Only the external fit list is specific to
                                    ' JIS.
                                    Case SplineInherit.InternationalStandard.JIS_B_1603
                                        ' JIS uses its own tolerance class enums for both combos.
                                        ' The matching Tolerance_Class_JIS cases parse against the
                                        ' same types.
                                        cboClassINT.PropertyName = "Tolerance_Class_JIS"
                                        cboClassINT.Items.Clear()
                                        For Each strItem In System.Enum.GetValues(GetType(SplineInternal.enumTolerance_ClassJIS))
                                            cboClassINT.Items.Add(strItem)
                                        Next

                                        cboClassEXT.PropertyName = "Tolerance_Class_JIS"
                                        cboClassEXT.Items.Clear()
                                        For Each strItem In System.Enum.GetValues(GetType(SplineExternal.enumTolerance_ClassJIS))
                                            cboClassEXT.Items.Add(strItem)
                                        Next

                                        cboFitClassINT.PropertyName = "Spline_INT_Fit_Class_ANSI"
                                        cboFitClassINT.Items.Clear()
                                        cboFitClassINT.Items.Add("H")

                                        ' The external fit combo is handled by the
                                        ' Spline_Fit_Class_JIS case of the external branch.
                                        cboFitClassEXT.PropertyName = "Spline_Fit_Class_JIS"
                                        cboFitClassEXT.Items.Clear()
                                        For Each strItem In System.Enum.GetValues(GetType(SplineExternal.enmSplineFitClassJIS))
                                            cboFitClassEXT.Items.Add(strItem)
                                        Next


                                        lblSplineToleranceClass.Text = "Tolerance Class:"
                                        lblSplineFitClass.Text = "Fit Class:"

                                    ' SAE offers no tolerance or fit choices, so all four combos
                                    ' are emptied. Their PropertyName values stay as the previous
                                    ' standard left them.
                                    Case SplineInherit.InternationalStandard.SAE
                                        ' The items are cleared, but the txtA* bindings and
                                        ' PropertyName values stay as the previous standard set
                                        ' them.
                                        cboClassINT.Items.Clear()
                                        cboClassEXT.Items.Clear()
                                        cboFitClassINT.Items.Clear()
                                        cboFitClassEXT.Items.Clear()

                                        lblSplineToleranceClass.Text = "Tolerance Class:"
                                        lblSplineFitClass.Text = "Fit Class:"

                                End Select

                                ' The tabs update after the combos are refilled, so they reflect
                                ' the new standard.
                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                ' This case resets colExpandedCollection as well as colActive.
                                ' Among the other external spline cases, only Deviation does the
                                ' same.
                                ResetValues(colExpandedCollection)
                                ' The list is hidden after both reset calls.
                                List1.Visible = False
                                Exit Sub

                            Case "Root_and_Fit"

                                Dim Value As SplineInherit.RootAndFit
                                ' SplineInherit.RootAndFit is shared by both spline types.
                                ' Internal entries take the same value through their matching
                                ' property.
                                Value = [Enum].Parse(GetType(SplineInherit.RootAndFit), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then

                                    For i As Int16 = 2 To iList1.Components.Count
                                        If TypeOf iList1.Components(i) Is SplineInternal Then
                                            For Each InternalProperty As Reflection.PropertyInfo In GetType(SplineInternal).GetProperties()

                                                If InternalProperty.Name = iList1.PropertyName Then
                                                    Dim tempP As SplineInternal = iList1.Components(i)
                                                    InternalProperty.SetValue(tempP, Value)

                                                End If

                                            Next
                                        Else
                                            p = iList1.Components(i)
                                            objProperty.SetValue(p, Value)
                                        End If


                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False
                                Exit Sub

                            ' Value here is a SplineExternal.ManufacturingMethod. An internal
                            ' entry receives it only when its own property of this name has
                            ' exactly that type.
                            Case "Manufacturing_Method_DIN"

                                Dim Value As SplineExternal.ManufacturingMethod
                                ' The manufacturing method goes to the first external entry, then
                                ' to the others through the mixed loop.
                                Value = [Enum].Parse(GetType(SplineExternal.ManufacturingMethod), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then

                                    For i As Int16 = 2 To iList1.Components.Count
                                        If TypeOf iList1.Components(i) Is SplineInternal Then
                                            For Each InternalProperty As Reflection.PropertyInfo In GetType(SplineInternal).GetProperties()

                                                If InternalProperty.Name = iList1.PropertyName Then
                                                    Dim tempP As SplineInternal = iList1.Components(i)
                                                    InternalProperty.SetValue(tempP, Value)

                                                End If

                                            Next
                                        Else
                                            p = iList1.Components(i)
                                            objProperty.SetValue(p, Value)
                                        End If


                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False
                                Exit Sub

                            ' Tolerance class, fit class, deviation and JIS class are per spline.
                            ' Only the first component changes.
                            Case "Tolerance_Class"

                                Dim Value As SplineExternal.enumTolerance_Class
                                ' The class is parsed as SplineExternal.enumTolerance_Class, the
                                ' enum cboClassEXT is filled from under the ANSI standards.
                                Value = [Enum].Parse(GetType(SplineExternal.enumTolerance_Class), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Tolerance_Grade"


                                ' The grade is written to the global objSplineEXT, not through p
                                ' or objProperty. The selected text is converted implicitly, and
                                ' the DIN list offers "4" to "12".
                                objSplineEXT.Tolerance_Grade = sender.text
                                ' With no parse there is no ArgumentException from Enum.Parse. Any
                                ' failure comes from the implicit conversion in the assignment
                                ' above.
                                iList1.Text = sender.text

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "intClassFitANSI"

                                Dim Value As SplineExternal.enmSplineFitClass
                                ' This is the case reached by cboFitClassEXT once an ANSI standard
                                ' has set its PropertyName to "intClassFitANSI".
                                Value = [Enum].Parse(GetType(SplineExternal.enmSplineFitClass), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Spline_Fit_Class_JIS"

                                Dim Value As SplineExternal.enmSplineFitClassJIS
                                ' This case is reached through cboFitClassEXT after the JIS setup.
                                Value = [Enum].Parse(GetType(SplineExternal.enmSplineFitClassJIS), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Deviation"

                                Dim Value As SplineExternal.enmTolerance_Position
                                ' The external deviation is parsed against the enum the DIN setup
                                ' used to fill cboFitClassEXT.
                                Value = [Enum].Parse(GetType(SplineExternal.enmTolerance_Position), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                ' Here the expanded collection is reset before UpdateTABs. The
                                ' Standard case resets it after colActive.
                                Call ResetValues(colExpandedCollection)
                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Tolerance_Class_JIS"

                                Dim Value As SplineExternal.enumTolerance_ClassJIS
                                ' The JIS class is per spline, so it is written to the first
                                ' component only.
                                Value = [Enum].Parse(GetType(SplineExternal.enumTolerance_ClassJIS), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                        End Select

                    End If

                Next


            ElseIf TypeOf iList1.Components(1) Is SplineInternal Then

                ' Internal spline branch. Its undo entries go onto colUndoSplines, the same stack
                ' the external branch uses.
                Dim p As SplineInternal = iList1.Components(1)

                ' The internal spline lookup runs against SplineInternal's public properties.
                For Each objProperty As Reflection.PropertyInfo In GetType(SplineInternal).GetProperties()

                    If objProperty.Name = iList1.PropertyName Then


                        Dim objUndoRedo As New UndoRedoItem


                        With objUndoRedo
                            If .strPropertyName <> iList1.PropertyName Then
                                .strPropertyName = iList1.PropertyName
                                .strPropertyValue = objProperty.GetValue(p)
                                For Each c As Object In iList1.Components
                                    .Components.Add(c)
                                Next
                                ' Internal spline entries share colUndoSplines with the external
                                ' branch.
                                DefaultGTX.colUndoSplines.Add(objUndoRedo)
                            End If

                        End With

                        Select Case iList1.PropertyName

                            Case "Spline_Gages_INT"

                                Dim Value As SplineInternal.CADCreatingGoNoGo
                                ' The internal gage choice goes to the first component only.
                                Value = [Enum].Parse(GetType(SplineInternal.CADCreatingGoNoGo), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString
                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False
                                Exit Sub

                            Case "Units"

                                Dim Value As ciUnits
                                ' The internal units go to the first component before the loop.
                                Value = [Enum].Parse(GetType(ciUnits), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then

                                    ' There is no type check here, unlike the external branch.
                                    ' Every entry from 2 on is cast to SplineInternal, so an
                                    ' external spline in the combo throws InvalidCastException.
                                    For i As Int16 = 2 To iList1.Components.Count

                                        ' Each later entry is assigned to p, which is typed
                                        ' SplineInternal.
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)

                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False
                                Exit Sub

                            Case "Tolerance_Class"

                                Dim Value As SplineInternal.enumTolerance_Class
                                ' SplineInternal.enumTolerance_Class is the enum cboClassINT is
                                ' filled from under the ANSI standards.
                                Value = [Enum].Parse(GetType(SplineInternal.enumTolerance_Class), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString
                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False
                                Exit Sub

                            Case "Tolerance_Grade"


                                ' The grade is written to the global objSplineINT rather than to
                                ' p, with the text converted implicitly.
                                objSplineINT.Tolerance_Grade = sender.text
                                ' The grade text is shown as picked, with no enum normalisation.
                                iList1.Text = sender.text

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            ' intClassFitANSI has no action for internal splines. Nothing is
                            ' stored, and the shared tail only resets colActive and hides the
                            ' list.
                            Case "intClassFitANSI"

                            Case "Deviation"

                                ' The internal deviation is parsed against the enum the DIN setup
                                ' used to fill cboFitClassINT.
                                Dim Value As SplineInternal.enmTolerance_Position
                                Value = [Enum].Parse(GetType(SplineInternal.enmTolerance_Position), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Tolerance_Class_JIS"

                                Dim Value As SplineInternal.enumTolerance_ClassJIS
                                ' The internal JIS class goes to the first component only.
                                Value = [Enum].Parse(GetType(SplineInternal.enumTolerance_ClassJIS), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "What's Next"
                                'Do nothing until resources are gathered


                        End Select

                    End If

                Next


            ElseIf TypeOf iList1.Components(1) Is CycloidalSet Then

                ' Cycloidal branch. Every case applies the value to all entries in the combo.
                Dim p As CycloidalSet = iList1.Components(1)

                ' The cycloidal lookup follows the same pattern as the other component branches.
                For Each objProperty As Reflection.PropertyInfo In GetType(CycloidalSet).GetProperties()

                    If objProperty.Name = iList1.PropertyName Then


                        Dim objUndoRedo As New UndoRedoItem


                        With objUndoRedo
                            If .strPropertyName <> iList1.PropertyName Then
                                .strPropertyName = iList1.PropertyName
                                .strPropertyValue = objProperty.GetValue(p)
                                For Each c As Object In iList1.Components
                                    .Components.Add(c)
                                Next
                                ' Cycloidal entries go onto colUndoCycloidal.
                                DefaultGTX.colUndoCycloidal.Add(objUndoRedo)
                            End If

                        End With

                        Select Case iList1.PropertyName

                            Case "Units"

                                Dim Value As ciUnits
                                ' Cycloidal units are written to every entry.
                                Value = [Enum].Parse(GetType(ciUnits), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Type_of_Set"

                                Dim Value As CycloidalSet.TypeOfSet
                                ' The set type is written to every entry before the Dual_Cycloidal
                                ' notice below.
                                Value = [Enum].Parse(GetType(CycloidalSet.TypeOfSet), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                ' The notice appears after the value has been stored on every
                                ' entry. The choice is kept whichever way the user closes the
                                ' message.
                                If Value = CycloidalSet.TypeOfSet.Dual_Cycloidal Then
                                    ' The notice is shown modally and the handler waits. The
                                    ' result of the message box is not read.
                                    MessageBox.Show("This is an experimental release of the Dual Cycloidal set.", "GearTrax", MessageBoxButtons.OK)
                                End If


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Tangency"

                                Dim Value As CycloidalSet.CycloidTangency
                                ' The tangency is written to every entry in the set.
                                Value = [Enum].Parse(GetType(CycloidalSet.CycloidTangency), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "Create_Lobes_and_or_Pins"


                                Dim Value As CycloidalCreation
                                ' CycloidalCreation is an enum without a CycloidalSet qualifier.
                                ' The "CycloidalCreation" combo in the FormControls branch only
                                ' changes display text, while this case stores a value on each
                                ' cycloidal entry.
                                Value = [Enum].Parse(GetType(CycloidalCreation), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                            Case "What's Next"
                                'Do nothing until resources are gathered


                        End Select

                    End If

                Next


            ElseIf TypeOf iList1.Components(1) Is Elliptical Then

                ' Elliptical branch. Units and Create_in_CAD are applied to every entry.
                Dim p As Elliptical = iList1.Components(1)

                ' The elliptical lookup matches against Elliptical's public properties.
                For Each objProperty As Reflection.PropertyInfo In GetType(Elliptical).GetProperties()

                    If objProperty.Name = iList1.PropertyName Then


                        Dim objUndoRedo As New UndoRedoItem


                        With objUndoRedo
                            If .strPropertyName <> iList1.PropertyName Then
                                .strPropertyName = iList1.PropertyName
                                .strPropertyValue = objProperty.GetValue(p)
                                For Each c As Object In iList1.Components
                                    .Components.Add(c)
                                Next
                                ' Elliptical changes are pushed onto colUndoSplines, the stack the
                                ' spline branches use.
                                DefaultGTX.colUndoSplines.Add(objUndoRedo)
                            End If

                        End With

                        Select Case iList1.PropertyName

                            Case "Units"

                                Dim Value As ciUnits
                                ' Elliptical units go to every entry.
                                Value = [Enum].Parse(GetType(ciUnits), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub
                            Case "Create_in_CAD"
                                Dim Value As EllipticalCreation
                                ' EllipticalCreation is parsed and written to every entry. It has
                                ' no PRO check, unlike some creation choices above.
                                Value = [Enum].Parse(GetType(EllipticalCreation), sender.text)
                                objProperty.SetValue(p, Value)
                                iList1.Text = Value.ToString

                                If iList1.Components.Count > 1 Then
                                    For i As Int16 = 2 To iList1.Components.Count
                                        p = iList1.Components(i)
                                        objProperty.SetValue(p, Value)
                                    Next
                                End If


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                            Case "What's Next"
                                'Do nothing until resources are gathered


                        End Select

                    End If

                Next


            ElseIf TypeOf iList1.Components(1) Is FormControls Then


            ElseIf TypeOf iList1.Components(1) Is AssyPosition Then

                ' The AssyPosition branch handles a single case, SpurBalance.
                Dim p As AssyPosition = iList1.Components(1)

                For Each objProperty As Reflection.PropertyInfo In GetType(AssyPosition).GetProperties()

                    If objProperty.Name = iList1.PropertyName Then


                        Dim objUndoRedo As New UndoRedoItem


                        With objUndoRedo
                            If .strPropertyName <> iList1.PropertyName Then
                                .strPropertyName = iList1.PropertyName
                                .strPropertyValue = objProperty.GetValue(p)
                                For Each c As Object In iList1.Components
                                    .Components.Add(c)
                                Next
                                ' AssyPosition changes are also recorded on colUndoSplines.
                                DefaultGTX.colUndoSplines.Add(objUndoRedo)
                            End If

                        End With

                        Select Case iList1.PropertyName

                            Case "SpurBalance"


                                Dim Value As AssyPosition.Balance
                                ' AssyPosition.Balance supplies the names this list accepts.
                                Value = [Enum].Parse(GetType(AssyPosition.Balance), sender.text)
                                ' SpurBalance is set through the typed property on the first
                                ' component only.
                                p.SpurBalance = Value
                                ' The box shows the parsed member name.
                                iList1.Text = Value.ToString


                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub


                        End Select

                    End If

                Next


            ElseIf TypeOf iList1.Components(1) Is AssemblyGTX Then

                ' Gear mode changes are recorded on colUndoSpur, the spur undo stack.
                Dim p As AssemblyGTX = iList1.Components(1)

                ' Gear mode changes come through the AssemblyGTX object in Components(1).
                For Each objProperty As Reflection.PropertyInfo In GetType(AssemblyGTX).GetProperties()

                    If objProperty.Name = iList1.PropertyName Then


                        Dim objUndoRedo As New UndoRedoItem


                        With objUndoRedo
                            If .strPropertyName <> iList1.PropertyName Then
                                .strPropertyName = iList1.PropertyName
                                .strPropertyValue = objProperty.GetValue(p)
                                For Each c As Object In iList1.Components
                                    .Components.Add(c)
                                Next
                                DefaultGTX.colUndoSpur.Add(objUndoRedo)
                            End If

                        End With

                        Select Case iList1.PropertyName


                            Case "Spur_Gear_Mode"

                                Dim Value As SpurGearMode
                                ' SpurGearMode is parsed before the labels are chosen. An unknown
                                ' entry throws before any label changes.
                                Value = [Enum].Parse(GetType(SpurGearMode), sender.text)
                                ' The mode is set through the typed member on the first component
                                ' only.
                                p.Spur_Gear_Mode = Value
                                iList1.Text = Value.ToString


                                ' The captions FACE, EXTERNAL, INTERNAL and RACK are fixed
                                ' strings. Only the PINION and GEAR captions come from
                                ' objOptions.Language. In face mode the pinion caption moves to
                                ' the second label.
                                Select Case Value
                                    ' Worked example: Face_Gear_Set puts "FACE" on the first label
                                    ' and the language's pinion caption on the second. A member
                                    ' not listed here leaves both labels unchanged.
                                    Case SpurGearMode.External_Set
                                        lblSpurGear1.Text = objOptions.Language.PINION.ToString
                                        lblSpurGear2.Text = objOptions.Language.GEAR.ToString
                                    Case SpurGearMode.Face_Gear_Set
                                        lblSpurGear1.Text = "FACE"
                                        lblSpurGear2.Text = objOptions.Language.PINION.ToString
                                    Case SpurGearMode.Internal_Set
                                        lblSpurGear1.Text = "EXTERNAL"
                                        lblSpurGear2.Text = "INTERNAL"
                                    Case SpurGearMode.Rack_and_Pinion
                                        lblSpurGear1.Text = objOptions.Language.PINION.ToString
                                        lblSpurGear2.Text = "RACK"
                                End Select

                                DefaultGTX.UpdateTABs()
                                ResetValues(colActive)
                                List1.Visible = False

                                Exit Sub

                        End Select

                    End If

                Next


            ElseIf TypeOf iList1.Components(1) Is Style Then


                ' Style options open a dialog instead of storing the list entry. The combo text is
                ' left as it was.
                If iList1.PropertyName = "cboColorsOption" Then

                    ' System.Enum.Parse is the same method as [Enum].Parse used elsewhere. The
                    ' ColorOptions names must match the list entries.
                    Dim Value As ColorOptions
                    Value = System.Enum.Parse(GetType(ColorOptions), sender.text)

                    ' The color dialog on frmGearTrax is shared by every color case. FullOpen,
                    ' once set, stays set on later uses.
                    With frmGearTrax.ColorDialog1

                        ' FullOpen shows the custom color part of the dialog from the start.
                        .FullOpen = True

                        Select Case Value

                            ' For the frame, the main screen, the graphics screen and both textbox
                            ' styles, OK also derives a lower and an upper gradient shade from the
                            ' picked color. Cancel leaves all three values untouched.
                            Case ColorOptions.GearTrax_Frame

                                ' The dialog opens on the current frame color, so pressing OK
                                ' without a change stores the same color again.
                                .Color = objOptions.Style.Color_GearTrax_Frame

                                ' ShowDialog is modal. The handler waits here until the dialog
                                ' closes.
                                If .ShowDialog = DialogResult.OK Then
                                    objOptions.Style.Color_GearTrax_Frame = .Color
                                    ' GetGradientColor is called with False for the lower shade
                                    ' and True for the upper shade, both from the newly picked
                                    ' color.
                                    objOptions.Style.Color_GearTrax_Frame_Lower = GetGradientColor(.Color, False)
                                    objOptions.Style.Color_GearTrax_Frame_Upper = GetGradientColor(.Color, True)
                                End If


                            Case ColorOptions.Main_Screen

                                .Color = objOptions.Style.Color_Main_Screen

                                If .ShowDialog = DialogResult.OK Then
                                    objOptions.Style.Color_Main_Screen = .Color
                                    objOptions.Style.Color_Main_Screen_Lower = GetGradientColor(.Color, False)
                                    objOptions.Style.Color_Main_Screen_Upper = GetGradientColor(.Color, True)
                                End If


                            Case ColorOptions.Graphic_Screen

                                .Color = objOptions.Style.Color_Graphics_Screen

                                If .ShowDialog = DialogResult.OK Then
                                    objOptions.Style.Color_Graphics_Screen = .Color
                                    objOptions.Style.Color_Graphics_Screen_Lower = GetGradientColor(.Color, False)
                                    objOptions.Style.Color_Graphics_Screen_Upper = GetGradientColor(.Color, True)
                                End If

                            Case ColorOptions.Textbox

                                .Color = objOptions.Style.Color_Textbox

                                If .ShowDialog = DialogResult.OK Then
                                    objOptions.Style.Color_Textbox = .Color
                                    objOptions.Style.Color_Textbox_Lower = GetGradientColor(.Color, False)
                                    objOptions.Style.Color_Textbox_Upper = GetGradientColor(.Color, True)

                                End If

                            Case ColorOptions.Textbox_Readonly

                                .Color = objOptions.Style.Color_Textbox_Readonly

                                If .ShowDialog = DialogResult.OK Then
                                    ' Inside the With block, frmGearTrax.ColorDialog1.Color is the
                                    ' same value as .Color.
                                    objOptions.Style.Color_Textbox_Readonly = frmGearTrax.ColorDialog1.Color
                                    objOptions.Style.Color_Textbox_Readonly_Lower = GetGradientColor(.Color, False)
                                    objOptions.Style.Color_Textbox_Readonly_Upper = GetGradientColor(.Color, True)
                                End If


                            ' Border, mouse-over, base line and pitch line each keep a single
                            ' color with no gradient pair.
                            Case ColorOptions.Textbox_Border

                                ' The border color has no lower or upper variant.
                                .Color = objOptions.Style.Color_Textbox_Border

                                If .ShowDialog = DialogResult.OK Then
                                    objOptions.Style.Color_Textbox_Border = frmGearTrax.ColorDialog1.Color
                                End If

                            Case ColorOptions.Mouse_Over_Controls

                                .Color = objOptions.Style.Color_Mouse_Over

                                If .ShowDialog = DialogResult.OK Then
                                    objOptions.Style.Color_Mouse_Over = frmGearTrax.ColorDialog1.Color
                                End If


                            Case ColorOptions.Base_Line

                                .Color = objOptions.Style.Color_Base_Line

                                If .ShowDialog = DialogResult.OK Then
                                    objOptions.Style.Color_Base_Line = frmGearTrax.ColorDialog1.Color
                                End If


                            Case ColorOptions.Pitch_Line

                                .Color = objOptions.Style.Color_Pitch_Line

                                If .ShowDialog = DialogResult.OK Then
                                    objOptions.Style.Color_Pitch_Line = frmGearTrax.ColorDialog1.Color
                                End If


                            Case ColorOptions.Component_1

                                .Color = objOptions.Style.Color_Component_1

                                If .ShowDialog = DialogResult.OK Then
                                    ' The component colors are stored before SetComponentColors
                                    ' runs, so it sees the new value.
                                    objOptions.Style.Color_Component_1 = frmGearTrax.ColorDialog1.Color
                                    ' Component colors are pushed out through SetComponentColors
                                    ' only when the dialog returns OK.
                                    Call SetComponentColors()
                                End If


                            Case ColorOptions.Component_2

                                .Color = objOptions.Style.Color_Component_2

                                If .ShowDialog = DialogResult.OK Then
                                    objOptions.Style.Color_Component_2 = frmGearTrax.ColorDialog1.Color
                                    ' Component_2 follows the same store-then-apply order as
                                    ' Component_1.
                                    Call SetComponentColors()
                                End If

                        End Select

                    End With

                    ' Options are saved on every path through this block, Cancel included. The
                    ' graphic is then repainted with the current colors.
                    SaveOptionsGTX()
                    ' The list is hidden after the options are saved.
                    List1.Visible = False

                    ' picScreen is repainted so the new colors show at once.
                    frmGearTrax.picScreen.Refresh()

                    Exit Sub

                ElseIf iList1.PropertyName = "cboFontOptions" Then
                    ' The font option entry must match a FontOptions member name.
                    Dim Value As FontOptions
                    Value = System.Enum.Parse(GetType(FontOptions), sender.text)
                    With frmGearTrax.FontDialog1
                        Select Case Value

                            Case FontOptions.Column_Label

                                ' The dialog opens on the current font, so OK without a change
                                ' stores it unchanged.
                                .Font = objOptions.Style.FontColumnLabel
                                ' ShowColor makes the font dialog return a color along with the
                                ' font. Both are taken only on OK.
                                .ShowColor = True
                                .Color = objOptions.Style.Color_Font_Column_Label

                                If .ShowDialog = DialogResult.OK Then

                                    ' The font and its color are stored together on OK.
                                    objOptions.Style.FontColumnLabel = .Font
                                    objOptions.Style.Color_Font_Column_Label = .Color
                                End If

                            Case FontOptions.Text_Box

                                .Font = objOptions.Style.FontTextbox
                                .ShowColor = True
                                .Color = objOptions.Style.Color_Font_Textbox

                                If .ShowDialog = DialogResult.OK Then
                                    objOptions.Style.FontTextbox = .Font
                                    objOptions.Style.Color_Font_Textbox = .Color

                                End If


                            Case FontOptions.Typical_Label

                                .Font = objOptions.Style.FontLabel
                                .ShowColor = True
                                .Color = objOptions.Style.Color_Font_TypicalLabel

                                If .ShowDialog = DialogResult.OK Then
                                    objOptions.Style.FontLabel = .Font
                                    objOptions.Style.Color_Font_TypicalLabel = .Color
                                End If

                        End Select
                    End With

                    ' A font change saves the options but does not repaint picScreen, unlike the
                    ' color and line weight cases.
                    SaveOptionsGTX()
                    ' The list is hidden and the handler ends without the shared tail.
                    List1.Visible = False
                    Exit Sub

                ElseIf iList1.PropertyName = "cboLineWeight" Then

                    ' Line weight is stored on objOptions directly. The Style object in
                    ' Components(1) is not used.
                    Dim Value As Options.LineWeight
                    ' Options.LineWeight names come from the Options type.
                    Value = [Enum].Parse(GetType(Options.LineWeight), sender.text)
                    ' The weight goes to the global objOptions, then the options are saved and the
                    ' graphic repainted.
                    objOptions.Line_Weight = Value
                    iList1.Text = Value.ToString

                    SaveOptionsGTX()
                    List1.Visible = False

                    frmGearTrax.picScreen.Refresh()
                    Exit Sub

                End If


            ElseIf TypeOf iList1.Components(1) Is Options Then
                ' Options settings are global rather than per component. No undo entry is written,
                ' and each change is saved at once through SaveOptionsGTX.
                Select Case iList1.PropertyName
                    ' Each Options case writes the global objOptions, saves, hides the list and
                    ' repaints. None of them resets colActive.
                    Case "cboImageQuality"
                        Dim Value As Options.Smoothing
                        Value = System.Enum.Parse(GetType(Options.Smoothing), sender.text)
                        ' Image_Quality takes the parsed Options.Smoothing value.
                        objOptions.Image_Quality = Value
                        iList1.Text = Value.ToString

                        SaveOptionsGTX()
                        List1.Visible = False

                        frmGearTrax.picScreen.Refresh()
                        Exit Sub

                    Case "Default_Units"
                        Dim Value As ciUnits
                        Value = [Enum].Parse(GetType(ciUnits), sender.text)
                        ' Default_Units goes to objOptions, separate from the Units property of
                        ' any component.
                        objOptions.Default_Units = Value
                        iList1.Text = Value.ToString

                        SaveOptionsGTX()
                        List1.Visible = False

                        frmGearTrax.picScreen.Refresh()
                        Exit Sub

                    Case "Involute_Precision"


                        Dim Value As Options.InvolutePrecision
                        Value = System.Enum.Parse(GetType(Options.InvolutePrecision), sender.text)

                        ' The involute precision is stored and the graphic redrawn with it.
                        objOptions.Involute_Precision = Value
                        iList1.Text = Value.ToString

                        SaveOptionsGTX()
                        List1.Visible = False

                        frmGearTrax.picScreen.Refresh()
                        Exit Sub

                    Case "Decimal_Places"


                        Dim Value As Options.enmDecimalPlaces
                        Value = System.Enum.Parse(GetType(Options.enmDecimalPlaces), sender.text)

                        ' Decimal_Places takes an Options.enmDecimalPlaces member. The list must
                        ' spell the member names.
                        objOptions.Decimal_Places = Value
                        iList1.Text = Value.ToString

                        SaveOptionsGTX()
                        List1.Visible = False

                        frmGearTrax.picScreen.Refresh()
                        Exit Sub


                    Case "Tooth_Creation"


                        Dim Value As Options.enmToothCreation
                        Value = System.Enum.Parse(GetType(Options.enmToothCreation), sender.text)

                        ' The tooth creation choice is saved to options immediately.
                        objOptions.Tooth_Creation = Value
                        iList1.Text = Value.ToString

                        SaveOptionsGTX()
                        List1.Visible = False

                        frmGearTrax.picScreen.Refresh()
                        Exit Sub

                    Case "cboCADVersion"


                        Dim Value As Options.SWVersion
                        Value = System.Enum.Parse(GetType(Options.SWVersion), sender.text)

                        ' The CAD version is stored as an Options.SWVersion member.
                        objOptions.CAD_Version = Value
                        iList1.Text = Value.ToString

                        SaveOptionsGTX()
                        List1.Visible = False

                        frmGearTrax.picScreen.Refresh()
                        Exit Sub


                    Case "Language_Selector"

                        ' SaveLanguage runs while myLang still holds the old language, so anything
                        ' it writes belongs to that language. OpenLanguage then loads the new
                        ' language, and UpdateTABs refreshes the captions.
                        SaveLanguage()

                        Dim Value As Languages
                        Value = System.Enum.Parse(GetType(Languages), sender.text)

                        ' The new language is written only after SaveLanguage has run.
                        objOptions.Language.myLang = Value
                        iList1.Text = Value.ToString

                        ' OpenLanguage loads the new language before UpdateTABs refreshes the
                        ' captions.
                        OpenLanguage()
                        DefaultGTX.UpdateTABs()
                        List1.Visible = False

                        ' Options are saved after the new language is loaded, so the saved options
                        ' carry the new language.
                        SaveOptionsGTX()
                        List1.Visible = False

                        Exit Sub


                    Case Else

                        ' The remaining options are matched by reflection on the Options object in
                        ' Components(1). Each property is then assigned through its typed member.
                        Dim p2 As Options = iList1.Components(1)
                        ' Options properties are matched by name through reflection. The
                        ' assignment itself uses the typed members of p2.
                        For Each p2Property As Reflection.PropertyInfo In GetType(Options).GetProperties()

                            If p2Property.Name = iList1.PropertyName Then


                                Select Case iList1.PropertyName

                                    ' The external tooth thickness uses Options.MMCext.
                                    Case "Component_Creation_External_Tooth_Thickness"

                                        Dim Value As Options.MMCext
                                        Value = [Enum].Parse(GetType(Options.MMCext), sender.text)
                                        ' The value is written through the typed property of p2,
                                        ' not through p2Property.
                                        p2.Component_Creation_External_Tooth_Thickness = Value
                                        iList1.Text = Value.ToString
                                        DefaultGTX.UpdateTABs()
                                        ResetValues(colActive)
                                        List1.Visible = False

                                        ' Exit For leaves only the property loop. The shared tail
                                        ' below then runs ResetValues(colActive) and hides the
                                        ' list a second time.
                                        Exit For

                                    ' The external major diameter uses Options.MMCmajorDia, which
                                    ' the internal major diameter case also parses.
                                    Case "Component_Creation_Major_Diameter_Ext"

                                        Dim Value As Options.MMCmajorDia
                                        Value = [Enum].Parse(GetType(Options.MMCmajorDia), sender.text)
                                        p2.Component_Creation_Major_Diameter_Ext = Value
                                        iList1.Text = Value.ToString
                                        DefaultGTX.UpdateTABs()
                                        ResetValues(colActive)
                                        List1.Visible = False

                                        Exit For

                                    ' The external minor diameter uses Options.MMCminorDia, shared
                                    ' with the internal minor diameter case.
                                    Case "Component_Creation_Minor_Diameter_Ext"

                                        Dim Value As Options.MMCminorDia
                                        Value = [Enum].Parse(GetType(Options.MMCminorDia), sender.text)
                                        p2.Component_Creation_Minor_Diameter_Ext = Value
                                        iList1.Text = Value.ToString
                                        DefaultGTX.UpdateTABs()
                                        ResetValues(colActive)
                                        List1.Visible = False

                                        Exit For

                                    ' The internal space width uses Options.MMCint.
                                    Case "Component_Creation_Internal_Space_Width"

                                        Dim Value As Options.MMCint
                                        Value = [Enum].Parse(GetType(Options.MMCint), sender.text)
                                        p2.Component_Creation_Internal_Space_Width = Value
                                        iList1.Text = Value.ToString
                                        DefaultGTX.UpdateTABs()
                                        ResetValues(colActive)
                                        List1.Visible = False

                                        Exit For

                                    ' The same MMCmajorDia names serve both the internal and
                                    ' external major diameter.
                                    Case "Component_Creation_Major_Diameter_Int"

                                        Dim Value As Options.MMCmajorDia
                                        Value = [Enum].Parse(GetType(Options.MMCmajorDia), sender.text)
                                        p2.Component_Creation_Major_Diameter_Int = Value
                                        iList1.Text = Value.ToString
                                        DefaultGTX.UpdateTABs()
                                        ResetValues(colActive)
                                        List1.Visible = False

                                        Exit For

                                    ' The internal minor diameter shares MMCminorDia with the
                                    ' external case.
                                    Case "Component_Creation_Minor_Diameter_Int"

                                        Dim Value As Options.MMCminorDia
                                        Value = [Enum].Parse(GetType(Options.MMCminorDia), sender.text)
                                        p2.Component_Creation_Minor_Diameter_Int = Value
                                        iList1.Text = Value.ToString
                                        DefaultGTX.UpdateTABs()
                                        ResetValues(colActive)
                                        List1.Visible = False

                                        Exit For

                                End Select

                            End If

                        Next

                End Select

            End If

        End If


        ' Shared tail. It is reached when the active control is not a ComboBoxKC, when no property
        ' or case matched, or after an options case that ends with Exit For.
        Call ResetValues(colActive)
        ' Hiding the list here covers the paths that reach the tail without hiding it, such as a
        ' non-ComboBoxKC active control or an unmatched property.
        List1.Visible = False

    End Sub


#End Region

End Class
