' Handles the form's startup sequence, the shared in-place editor Text1, the image-button actions
' and slider releases. Text1 edits whatever object objActiveControl currently holds, and
' myTextAtStart keeps the text it started with so that Escape can restore it and unchanged
' captions can be detected. A keystroke either commits the edit, which goes through
' Text1_LostFocus, or cancels it. Committed captions are written to the matching property of
' objOptions.Language by reflection. Committed values go to the per-type handlers and then through
' RecalculateALL and ResetValuesAll, so every box on the active screen shows the recalculated
' results.
Imports System
Imports System.Diagnostics.Eventing
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Resources
Imports System.Runtime
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Threading.Thread
Imports System.Windows.Forms
Imports System.Xml.Serialization

Partial Public Class Form1
	Inherits System.Windows.Forms.Form

	Private Sub Text1_TextChanged(sender As Object, e As EventArgs) Handles Text1.TextChanged

	End Sub
	''' <summary>
	''' Load order matters: options are loaded in two passes around CreateAssemblies, av and two
	''' WAIT(500) pauses. The spur screen is made active (colActive, then SwitchComponentScreen(0))
	''' before anything is recalculated. Topmost is cleared on both forms, and the update check runs
	''' only after the screen is filled.
	''' </summary>
	Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

		LoadOptionsGTX_1ST()
		CreateAssemblies()
		WAIT(500)
		av()
		WAIT(500)
		LoadOptionsGTX_2ND()

		colActive = colControlsSpur

		SwitchComponentScreen(0)

		frmGearTrax.TopMost = False
		Me.TopMost = False
		RecalculateALL()
		' The boxes of every screen show their components' values from the start.
		ResetValuesAll()
		CheckForUpdate()

	End Sub
	''' <summary>
	''' Refreshes the displayed values of the tab chosen in objFormControls.GearTraxTabs.
	''' RecalculateALL runs first so the boxes read fresh results, and again at the end once the
	''' boxes have been reset. The options collection is reset whatever the tab is.
	''' </summary>
	Public Sub ResetValuesAll()
		RecalculateALL()
		Select Case objFormControls.GearTraxTabs
			Case FormControls.enmGearTraxTabs.Spur_Helical
				ResetValue(colControlsSpur)
				ResetValue(colControlsForm)
				' With no expanded section open, every spur expansion collection is refreshed.
				' When one is open, only colExpandedCollection is refreshed.
				If colExpandedCollection.Count = 0 Then
					ResetValue(colSpurExpBacklash)
					ResetValue(colSpurExpBalance)
					ResetValue(colSpurExpCAD)
					ResetValue(colSpurExpCenterDist)
					ResetValue(colSpurExpAGMA)
					ResetValue(colSpurExpDIN)
					ResetValue(colSpurExpISO1328)
					ResetValue(colSpurExpContactRatio)
					ResetValue(colSpurExpCrowning)
					ResetValue(colSpurExpHub)
					ResetValue(colSpurExpHunting)
					ResetValue(colSpurExpInspect)
					ResetValue(colSpurExpOperating)
					ResetValue(colSpurExpOptions)
					ResetValue(colSpurExpPA)
					ResetValue(colSpurExpProfileMod)
					ResetValue(colSpurExpSizingLoading)
					ResetValue(colSpurExpSizingBending)
					ResetValue(colSpurExpSizingPitting)
					ResetValue(colSpurExpTIF)
					ResetValue(colSpurExpTipRadius)
					ResetValue(colSpurExpToothThickness)
					ResetValue(colSpurExpSpaceWidth)
					ResetValue(colSpurExpTopping)
					ResetValue(colSpurExpPlanet)
				Else
					ResetValue(colExpandedCollection)
				End If
				Exit Select
			Case FormControls.enmGearTraxTabs.Bevel_Gears
				ResetValue(colControlsBevel)
				ResetValue(colBevelExpCrowning)
				ResetValue(colBevelExpCAD)
				ResetValue(colBevelExpHub)
				ResetValue(colBevelExpInspect)
				ResetValue(colBevelExpHunting)
				ResetValue(colBevelExpDIN)
				Exit Select
			Case FormControls.enmGearTraxTabs.Sprockets
				ResetValue(colControlsSprocket)
				ResetValue(colSprocketExpCAD)
				ResetValue(colSprocketExpHub)
				Exit Select
			Case FormControls.enmGearTraxTabs.Synchronous_Belt_Pulleys
				ResetValue(colControlsGearBelt)
				ResetValue(colGearBeltExpCAD)
				ResetValue(colGearBeltExpHub)
				Exit Select
			Case FormControls.enmGearTraxTabs.Belt_Pulleys
				ResetValue(colControlsBeltPulleys)
				ResetValue(colBeltPulleysExpCAD)
				ResetValue(colBeltPulleysExpHub)
				Exit Select
			Case FormControls.enmGearTraxTabs.Worm_Gears
				ResetValue(colControlsWormGears)
				ResetValue(colWormGearsExpCAD)
				ResetValue(colWormGearsExpCrowning)
				ResetValue(colWormGearsExpHub)
				ResetValue(colWormGearsExpInspect)
				Exit Select
			Case FormControls.enmGearTraxTabs.Splines
				ResetValue(colControlsSplines)
				ResetValue(colSplinesExpCAD)
				ResetValue(colSplinesExpGoNoGo)
				ResetValue(colSplinesExpAnnotate)
				ResetValue(colSplinesExpChart)
				ResetValue(colSplinesExpOptions)
				ResetValue(colSplinesExpDiameters)
				ResetValue(colSplinesExpInspect)
				ResetValue(colSplinesExpToothTipRadius)
				ResetValue(colSplinesExpWidths)
				Exit Select
			Case FormControls.enmGearTraxTabs.Cycloidal
				ResetValue(colControlsCycloidal)
				ResetValue(colCycloidalExpCAD)
				Exit Select
			Case FormControls.enmGearTraxTabs.Elliptical
				ResetValue(colControlsElliptical)
				ResetValue(colEllipticalExpCAD)
				Exit Select
		End Select
		ResetValue(colControlsOptions)
		RecalculateALL()
	End Sub
	''' <summary>
	''' Both sizing objects must recalculate before their three collections are refreshed, or the
	''' loading, bending and pitting boxes would show stale numbers.
	''' </summary>
	Private Sub ResetSizingValues()
		objSpurSizingp.Recalculate()
		objSpurSizingg.Recalculate()
		ResetValues(colSpurExpSizingLoading)
		ResetValues(colSpurExpSizingBending)
		ResetValues(colSpurExpSizingPitting)
	End Sub
	''' <summary>
	''' Decides for each key whether it commits the Text1 edit, cancels it, or is left to the box as
	''' normal typing.
	''' </summary>
	Private Sub Text1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Text1.KeyPress
		' Numeric boxes accept only digits, Backspace and Enter as typing. Any other key commits
		' the edit at once and is swallowed, then still falls through to the Enter and Escape
		' checks below.
		If TypeOf objActiveControl Is NumericUpDownBoxKC Then
			If Not (IsNumeric(e.KeyChar) _
					Or e.KeyChar = Chr(8) _
					Or e.KeyChar = Chr(13)) _
					Then
				Text1_LostFocus(sender, e)
				e.Handled = True
			End If
		ElseIf TypeOf objActiveControl Is NotesButtonKC Then
			' And binds tighter than OrElse, so this reads (Enter with Shift) OrElse (not Enter).
			' Shift+Enter and ordinary keys stay in the notes text, and only a plain Enter
			' commits.
			If e.KeyChar = Chr(13) And Control.ModifierKeys = Keys.Shift OrElse e.KeyChar <> Chr(13) Then
				Exit Sub
			Else
				Text1_LostFocus(sender, e)
				e.Handled = True
				Exit Sub
			End If
		End If
		If e.KeyChar = Chr(13) Then
			Text1_LostFocus(sender, e)
			e.Handled = True
		ElseIf e.KeyChar = Chr(27) Then
			Text1.Visible = False
			Text1.Enabled = False
			Text1.Text = myTextAtStart
			PIX.Focus()
		End If
	End Sub
	''' <summary>
	''' Commits the Text1 edit according to the type of objActiveControl. sender is Object, so
	''' sender.text is resolved late-bound at run time. Caption edits on labels, check boxes and
	''' side buttons return early. Value edits, TabsKC and ButtonTxtKC fall through to the shared
	''' tail, which hides the box, recalculates, repaints, resets all values and records the mouse
	''' position in myMouseTBLoation.
	''' </summary>
	Private Sub Text1_LostFocus(sender As Object, e As EventArgs) Handles Text1.LostFocus
		If TypeOf objActiveControl Is LabelKC Then
			' An unchanged label caption hides the editor only while chkEnableLabelEdit is
			' checked; otherwise the box stays visible.
			If myTextAtStart = sender.text Then
				If chkEnableLabelEdit.Checked = True Then
					Text1.Visible = False
					Text1.Enabled = False
				End If
			Else
				Dim myLBL As LabelKC = objActiveControl
				' A caption is saved to the language options only when the control names a
				' LanguageGTX property. The loop finds the property whose name matches exactly and
				' stops at the first match. With no match, only the control's own text changes.
				If myLBL.PropertyName <> "" Then
					myLBL.Text = sender.text
					Dim p() As System.Reflection.PropertyInfo = GetType(LanguageGTX).GetProperties()
					For Each p1 In p
						If p1.Name = myLBL.PropertyName Then
							p1.SetValue(objOptions.Language, sender.Text)
							ResetLabelTextALL()
							Exit For
						End If
					Next
				End If
				Text1.Visible = False
				Text1.Enabled = False
			End If
			PIX.Focus()
			Exit Sub
		ElseIf TypeOf objActiveControl Is CheckBoxKC Then
			If myTextAtStart = sender.text Then
			Else
				Dim myCHK As CheckBoxKC = objActiveControl
				If myCHK.PropertyName <> "" Then
					myCHK.Text = sender.text
					Dim p() As System.Reflection.PropertyInfo = GetType(LanguageGTX).GetProperties()
					For Each p1 In p
						If p1.Name = myCHK.PropertyName Then
							p1.SetValue(objOptions.Language, sender.Text)
							ResetLabelTextALL()
							Exit For
						End If
					Next
				End If
				Text1.Visible = False
				Text1.Enabled = False
				PIX.Focus()
			End If
			Exit Sub
		ElseIf TypeOf objActiveControl Is ButtonTxtKC Then
			If myTextAtStart <> sender.text Then
				Dim myBTN As ButtonTxtKC = objActiveControl
				If myBTN.PropertyName <> "" Then
					myBTN.Text1 = sender.text
					Dim p() As System.Reflection.PropertyInfo = GetType(LanguageGTX).GetProperties()
					For Each p1 In p
						If p1.Name = myBTN.PropertyName Then
							p1.SetValue(objOptions.Language, sender.Text)
							ResetLabelTextALL()
							Exit For
						End If
					Next
				End If
			End If
			Text1.Visible = False
			Text1.Enabled = False
		ElseIf TypeOf objActiveControl Is SideButtonKC Then
			If myTextAtStart <> sender.text Then
				Dim myBTN As SideButtonKC = objActiveControl
				If myBTN.PropertyName <> "" Then
					myBTN.Text = sender.text
					Dim p() As System.Reflection.PropertyInfo = GetType(LanguageGTX).GetProperties()
					For Each p1 In p
						If p1.Name = myBTN.PropertyName Then
							p1.SetValue(objOptions.Language, sender.Text)
							ResetLabelTextALL()
							Exit For
						End If
					Next
				End If
			End If
			Text1.Visible = False
			Text1.Enabled = False
			PIX.Focus()
			Exit Sub
		ElseIf TypeOf objActiveControl Is TextBoxKC Then
			TextboxKC_LostFocus(sender.text)
		ElseIf TypeOf objActiveControl Is NumericUpDownBoxKC Then
			NumericUpDownBoxKC_LostFocus(sender.text)
		ElseIf TypeOf objActiveControl Is NotesButtonKC Then
			Notes_LostFocus(sender.text)
		ElseIf TypeOf objActiveControl Is TabsKC Then
			SetTabsKC(sender.text)
		End If
		Text1.Visible = False
		Text1.Enabled = False
		RecalculateALL()
		PIX.Refresh()
		UpdateTABs()
		ResetValuesAll()
		PIX.Focus()

		myMouseTBLoation = Control.MousePosition
	End Sub
	''' <summary>
	''' Renames the tab at EditingTabNumber and, when its PropertyName matches a LanguageGTX
	''' property, stores the new name in the language options as well.
	''' </summary>
	Private Sub SetTabsKC(senderText As String)
		Dim myTabsKC As TabsKC = objActiveControl
		myTabsKC.colTabs(myTabsKC.EditingTabNumber).name = senderText
		Dim p() As System.Reflection.PropertyInfo = GetType(LanguageGTX).GetProperties()
		For Each p1 In p
			If p1.Name = myTabsKC.colTabs(myTabsKC.EditingTabNumber).PropertyName Then
				p1.SetValue(objOptions.Language, senderText)
				ResetLabelTextALL()
				Exit For
			End If
		Next
		Text1.Visible = False
		Text1.Enabled = False
	End Sub
	''' <summary>
	''' Runs the action of an image button, chosen by its UniqueName. Paths that do not leave early
	''' end by calling ResetValues on the spur controls.
	''' </summary>
	Private Sub ButtonImgKC_MouseUp(ByVal myBTN As ButtonImgKC)
		Select Case myBTN.UniqueName
			' Splits the current sum of the two addendum modification coefficients between the
			' gears, using ratio i2 = z2/z1. The result is x1 = k(1 - 1/i2) + sum/(1 + i2) and x2
			' = sum - x1, where k depends on the balance rule. Example: z1 = 20, z2 = 40, sum 0
			' and the general rule give x1 = (1/3)(0.5) = 0.1667 and x2 = -0.1667.
			Case "btnAutoAdjust"
				Dim additionModCoef As Double
				Dim i1 As Double
				Dim i2 As Double = (objSpurGear2.intNumberOfTeeth / objSpurGear1.intNumberOfTeeth)
				Dim additionModCoefSum As Double = objSpurGear2.dblAddModCoef + objSpurGear1.dblAddModCoef
				' If the balance setting matches none of these cases, additionModCoef stays 0, so
				' gear 1 gets 0 and gear 2 gets the whole sum.
				Select Case objAPSpurGear2.SpurBalance
					Case AssyPosition.Balance.General_applications
						additionModCoef = (1 / 6) * 2 * (1 - 1 / i2) + additionModCoefSum / (1 + i2)
						Exit Select
					Case AssyPosition.Balance.Approx_equal_of_bending_strength_factors
						additionModCoef = 1 / 2 * (1 - 1 / i2) + additionModCoefSum / (1 + i2)
						Exit Select
					Case AssyPosition.Balance.Approx_equal_of_ratios_of_sliding_or_slide_roll
						Dim sr As Double
						' sr is z1·sec³(helix angle), and k = 2/√sr. A zero helix angle uses a
						' fixed small argument in place of the angle.
						If objSpurGear1.dblHelicalAngle <> 0 Then
							sr = objSpurGear1.intNumberOfTeeth _
											* (Secant(objSpurGear1.dblHelicalAngle * degree) ^ 3) 'sec(helixangle)^3)
						Else
							sr = objSpurGear1.intNumberOfTeeth * ((Secant(1 * 0.01)) ^ 3) 'sec(helix^3)
						End If
						additionModCoef = (2 / (sr ^ 0.5)) * (1 - 1 / i2) + additionModCoefSum / (1 + i2)
				End Select
				Dim a2 As Double = additionModCoefSum - additionModCoef
				objSpurGear1.dblAddModCoef = additionModCoef
				objSpurGear2.dblAddModCoef = a2
				' Maps the split onto the balance slider. For the example above, 50 - 0.1667·50 +
				' 0 = 41.67, which CShort rounds to 42.
				i1 = (50 - (Math.Abs(additionModCoef) * 50) + (additionModCoefSum * 50))
				slrSpurBalance.Value = CShort(i1)
				frmGearTrax.picScreen.Refresh()
			Case "btnSpurSizingRefresh"
				ResetSizingValues()
			Case "btnSpurCreateInCAD"
				' Legacy full-involute teeth need an explicit OK; Cancel leaves without creating
				' anything.
				If objOptions.Tooth_Creation = Options.enmToothCreation.Legacy_Full_Involute Then
					If MessageBox.Show("The root of the Full Involute option does not conform to any known standard. Click OK to continue.", _
																																	"GearTrax", _
																																	MessageBoxButtons.OKCancel) = DialogResult.OK Then

					Else
						Exit Sub
					End If
				End If
				' The button is disabled and the picture repainted before the synchronous
				' CreateInCAD call, and re-enabled once it returns. The other create buttons
				' follow the same pattern.
				btnSpurCreateInCAD.Enabled = False
				PIX.Refresh()
				CreateInCAD(myBTN.UniqueName)
				btnSpurCreateInCAD.Enabled = True
			Case "btnBevelCreateInCAD"
				' Each gear is valid when its mounting distance minus hub projection side(1) is at
				' least its crown-to-back distance. The combo text is turned into an enum name by
				' replacing spaces with underscores, and Enum.Parse throws if the text does not
				' then match a member.
				If objBevel01.dblMountingDistance - objBevel01.dblHubProjectionSide(1) < objBevel01.dblCrowntoBack _
					Or objBevel02.dblMountingDistance - objBevel02.dblHubProjectionSide(1) < objBevel02.dblCrowntoBack Then
					Select Case CType([Enum].Parse(GetType(BevelCreateInCAD), Replace(cboBevelCreate.Text, " ", "_")), BevelCreateInCAD)
						' Options that build both gears refuse if either gear fails the check.
						Case BevelCreateInCAD.Both_models_and_assembly, BevelCreateInCAD.Both_models_only
							MessageBox.Show("The hub projection or mounting distance is invalid for one " _
																													& "of the gears.", "GearTrax", MessageBoxButtons.OK)
							Exit Sub
						' A single-gear option refuses only when that gear's difference is below
						' crown-to-back.
						Case BevelCreateInCAD.Pinion_only
							If objBevel01.dblMountingDistance - objBevel01.dblHubProjectionSide(1) < objBevel01.dblCrowntoBack Then
								MessageBox.Show("The hub projection or mounting distance is invalid for the " _
																														& "pinion.", "GearTrax", MessageBoxButtons.OK)
								Exit Sub
							End If
						Case BevelCreateInCAD.Gear_only
							If objBevel02.dblMountingDistance - objBevel02.dblHubProjectionSide(1) < objBevel02.dblCrowntoBack Then
								MessageBox.Show("The hub projection or mounting distance is invalid for the " _
																														& "gear.", "GearTrax", MessageBoxButtons.OK)
								Exit Sub
							End If
					End Select
				End If
				btnBevelCreateInCAD.Enabled = False
				PIX.Refresh()
				CreateInCAD(myBTN.UniqueName)
				btnBevelCreateInCAD.Enabled = True
			Case "btnSprocketCreateInCAD"
				btnSprocketCreateInCAD.Enabled = False
				PIX.Refresh()
				CreateInCAD(myBTN.UniqueName)
				btnSprocketCreateInCAD.Enabled = True
			Case "btnGearBeltCreateInCAD"
				btnGearBeltCreateInCAD.Enabled = False
				PIX.Refresh()
				CreateInCAD(myBTN.UniqueName)
				btnGearBeltCreateInCAD.Enabled = True
			Case "btnBeltPulleyCreateInCAD"
				btnBeltPulleyCreateInCAD.Enabled = False
				PIX.Refresh()
				CreateInCAD(myBTN.UniqueName)
				btnBeltPulleyCreateInCAD.Enabled = True
			Case "btnWormGearSetCreateInCAD"
				btnWormGearSetCreateInCAD.Enabled = False
				PIX.Refresh()
				CreateInCAD(myBTN.UniqueName)
				btnWormGearSetCreateInCAD.Enabled = True
			Case "btnSplineCreateInCAD"
				' The gauge settings are saved, set to NotCreatingGoNoGo for the plain spline
				' build, and restored afterwards. This keeps the gauge choices out of the normal
				' CAD creation without losing them.
				Dim iy2 As SplineInternal.CADCreatingGoNoGo = objSplineINT.Spline_Gages_INT
				Dim iy3 As SplineExternal.CADCreatingGoNoGo = objSplineEXT.Spline_Gages_EXT
				objSplineINT.Spline_Gages_INT = SplineInternal.CADCreatingGoNoGo.NotCreatingGoNoGo
				objSplineEXT.Spline_Gages_EXT = SplineExternal.CADCreatingGoNoGo.NotCreatingGoNoGo
				btnSplineCreateInCAD.Enabled = False
				PIX.Refresh()
				CreateInCAD(myBTN.UniqueName)
				btnSplineCreateInCAD.Enabled = True
				objSplineINT.Spline_Gages_INT = iy2
				objSplineEXT.Spline_Gages_EXT = iy3
			Case "btnCycloidalCreateInCAD"
				btnCycloidalCreateInCAD.Enabled = False
				PIX.Refresh()
				CreateInCAD(myBTN.UniqueName)
				btnCycloidalCreateInCAD.Enabled = True
			Case "btnEllipticalCreateInCAD"
				btnEllipticalCreateInCAD.Enabled = False
				PIX.Refresh()
				CreateInCAD(myBTN.UniqueName)
				btnEllipticalCreateInCAD.Enabled = True
			' Copies the internal spline's gauge choice into the shared enmGoNoGo flag and builds
			' that one part. A failed build clears blnCreatingModel. The flag is reset after each
			' build, and any unlisted setting creates nothing.
			Case "btnSplineCreateGoNotGoINT"
				Select Case objSplineINT.Spline_Gages_INT
					Case SplineInternal.CADCreatingGoNoGo.NotGo_Sector_Plug_Gage
						enmGoNoGo = CADCreatingGoNoGo.NotGoSectorPlugGage
						If CreatePartInCad(objSplineINT, objAPSplineINT, objSplineINT.Name_Component, 0) = False Then
							frmGearTrax.blnCreatingModel = False
						End If
						enmGoNoGo = CADCreatingGoNoGo.NotCreatingGoNoGo
					Case SplineInternal.CADCreatingGoNoGo.NotGo_Composite_Plug_Gage
						enmGoNoGo = CADCreatingGoNoGo.NotGoCompositePlugGage
						If CreatePartInCad(objSplineINT, objAPSplineINT, objSplineINT.Name_Component, 0) = False Then
							frmGearTrax.blnCreatingModel = False
						End If
						enmGoNoGo = CADCreatingGoNoGo.NotCreatingGoNoGo
					Case SplineInternal.CADCreatingGoNoGo.Go_Composite_Plug_Gage
						enmGoNoGo = CADCreatingGoNoGo.GoCompositePlugGage
						If CreatePartInCad(objSplineINT, objAPSplineINT, objSplineINT.Name_Component, 0) = False Then
							frmGearTrax.blnCreatingModel = False
						End If
						enmGoNoGo = CADCreatingGoNoGo.NotCreatingGoNoGo
				End Select
			' Same pattern as the internal case, for the ring gauges of the external spline.
			Case "btnSplineCreateGoNotGoEXT"
				Select Case objSplineEXT.Spline_Gages_EXT
					Case SplineExternal.CADCreatingGoNoGo.Go_Composite_Ring_Gage
						enmGoNoGo = CADCreatingGoNoGo.GoCompositeRingGage
						If CreatePartInCad(objSplineEXT, objAPSplineEXT, objSplineEXT.Name_Component, 0) = False Then
							frmGearTrax.blnCreatingModel = False
						End If
						enmGoNoGo = CADCreatingGoNoGo.NotCreatingGoNoGo
					Case SplineExternal.CADCreatingGoNoGo.NotGo_Composite_Ring_Gage
						enmGoNoGo = CADCreatingGoNoGo.NotGoCompositeRingGage
						If CreatePartInCad(objSplineEXT, objAPSplineEXT, objSplineEXT.Name_Component, 0) = False Then
							frmGearTrax.blnCreatingModel = False
						End If
						enmGoNoGo = CADCreatingGoNoGo.NotCreatingGoNoGo
					Case SplineExternal.CADCreatingGoNoGo.NotGo_Sector_Ring_Gage
						enmGoNoGo = CADCreatingGoNoGo.NotGoSectorRingGage
						If CreatePartInCad(objSplineEXT, objAPSplineEXT, objSplineEXT.Name_Component, 0) = False Then
							frmGearTrax.blnCreatingModel = False
						End If
						enmGoNoGo = CADCreatingGoNoGo.NotCreatingGoNoGo
				End Select
		End Select
		ResetValues(colControlsSpur)
	End Sub
	''' <summary>
	''' The value computed from the click position only decides whether the slider moves. The move
	''' itself uses MSX. Example: e.X = 10 and Left = 50 give -8, so the slider stays where it is.
	''' </summary>
	Private Sub SliderKC_MouseUp(mySlider As SliderKC, e As MouseEventArgs)
		With mySlider
			Dim slrValue As Short = CShort(e.X - .Left + 32)
			If slrValue > 0 Then
				.PositionSliderByMouseX(MSX)
			End If
		End With

	End Sub
End Class
