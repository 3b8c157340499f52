' Applies a number typed into a numeric up-down box to the gear model object behind that box, and
' switches the form between gear families. The box that lost focus is read from objActiveControl.
' The type of its first component picks a branch, and reflection finds the property named by the
' box's PropertyName, writes the parsed value and shows the stored value back in the box. Spur
' edits push an undo entry onto colUndoSpur first. Spline and planetary edits also pass the value
' to further components, and planetary edits run a recalculation for the changed property and then
' ResetValuesAll. SwitchComponentScreen points the shared fields for the active assembly,
' component, control collection and tab at one family.
Partial Public Class Form1
	Inherits System.Windows.Forms.Form
	Private Sub NumericUpDownBoxKC_LostFocus(ByVal senderText As String)
		'monitor LostFocus events

		Dim objTempNumericUpDownBox As NumericUpDownBoxKC
		Dim objUndoRedoItem As UndoRedoItem

		' objActiveControl must be the box that is losing focus, and it must hold at least one
		' component, because every test below reads Components.Item(1). The later loops from 2 to
		' Count treat that collection as indexed from 1.
		objTempNumericUpDownBox = objActiveControl

		' A first component of a type not listed below leaves every object unchanged, and only
		' UpdateTABs runs.
		If TypeOf objTempNumericUpDownBox.Components.Item(1) Is Spur Then
			Dim objSpur As Spur = CType(objTempNumericUpDownBox.Components.Item(1), Spur)
			Dim props As System.Reflection.PropertyInfo
			' If no property matches PropertyName, the loop ends without writing anything.
			For Each props In GetType(Spur).GetProperties
				If props.Name = objTempNumericUpDownBox.PropertyName Then
					Dim shrData As Short
					' Val reads only the leading number, so "12mm" gives 12 and an empty box gives
					' 0. CShort then rounds, so "7.6" gives 8. Text outside the Short range of
					' -32768 to 32767 raises an overflow.
					shrData = CShort(Val(senderText))

					'take a snapshot for Undo
					If Text1.Enabled Then
						' The undo entry stores the value read before the SetValue below, so this
						' block must run ahead of the assignment. An entry is only added while
						' Text1 is enabled.
						objUndoRedoItem = New UndoRedoItem
						With objUndoRedoItem
							.strPropertyName = objTempNumericUpDownBox.PropertyName

							.strPropertyValue = CStr(props.GetValue(objSpur))

							Dim objTempComponent As Object
							' Besides the property name and the old value as text, the entry
							' records each component the box edits.
							For Each objTempComponent In objTempNumericUpDownBox.Components
								.Components.Add(objTempComponent)
							Next
						End With
						colUndoSpur.Add(objUndoRedoItem)
					End If

					'assign new value to the active Spur Gear
					props.SetValue(objSpur, shrData)

					' The value is read back rather than reusing shrData, so the box shows
					' whatever the property kept.
					objTempNumericUpDownBox.intValue = CShort(props.GetValue(objSpur))

					' Property names are unique on a type, so the scan can stop at the first
					' match.
					Exit For
				End If
			Next props
		ElseIf TypeOf objTempNumericUpDownBox.Components.Item(1) Is Bevel Then
			Dim objBevel As Bevel = CType(objTempNumericUpDownBox.Components.Item(1), Bevel)
			Dim props As System.Reflection.PropertyInfo
			For Each props In GetType(Bevel).GetProperties
				If props.Name = objTempNumericUpDownBox.PropertyName Then
					Dim shrData As Short
					shrData = CShort(Val(senderText))

					'assign new value to the active Bevel
					props.SetValue(objBevel, shrData)

					objTempNumericUpDownBox.intValue = CShort(props.GetValue(objBevel))

					Exit For
				End If
			Next props
		ElseIf TypeOf objTempNumericUpDownBox.Components.Item(1) Is Sprocket Then
			Dim objSprocket As Sprocket = CType(objTempNumericUpDownBox.Components.Item(1), Sprocket)
			Dim props As System.Reflection.PropertyInfo
			For Each props In GetType(Sprocket).GetProperties
				If props.Name = objTempNumericUpDownBox.PropertyName Then
					Dim shrData As Short
					shrData = CShort(Val(senderText))

					'assign new value to the active Sprocket
					props.SetValue(objSprocket, shrData)

					objTempNumericUpDownBox.intValue = CShort(props.GetValue(objSprocket))

					Exit For
				End If
			Next props
		ElseIf TypeOf objTempNumericUpDownBox.Components.Item(1) Is GearBelt Then
			Dim objGearBelt As GearBelt = CType(objTempNumericUpDownBox.Components.Item(1), GearBelt)
			Dim props As System.Reflection.PropertyInfo
			For Each props In GetType(GearBelt).GetProperties
				If props.Name = objTempNumericUpDownBox.PropertyName Then
					Dim shrData As Short
					shrData = CShort(Val(senderText))

					'assign new value to the active GearBelt
					props.SetValue(objGearBelt, shrData)

					objTempNumericUpDownBox.intValue = CShort(props.GetValue(objGearBelt))

					Exit For
				End If
			Next props
		ElseIf TypeOf objTempNumericUpDownBox.Components.Item(1) Is BeltPulley Then
			Dim objBeltPulley As BeltPulley = CType(objTempNumericUpDownBox.Components.Item(1), BeltPulley)
			Dim props As System.Reflection.PropertyInfo
			For Each props In GetType(BeltPulley).GetProperties
				If props.Name = objTempNumericUpDownBox.PropertyName Then
					Dim shrData As Short
					shrData = CShort(Val(senderText))

					'assign new value to the active BeltPulley
					props.SetValue(objBeltPulley, shrData)

					objTempNumericUpDownBox.intValue = CShort(props.GetValue(objBeltPulley))

					Exit For
				End If
			Next props
		ElseIf TypeOf objTempNumericUpDownBox.Components.Item(1) Is WormGearSet Then
			Dim objWormGear As WormGearSet = CType(objTempNumericUpDownBox.Components.Item(1), WormGearSet)
			Dim props As System.Reflection.PropertyInfo
			For Each props In GetType(WormGearSet).GetProperties
				If props.Name = objTempNumericUpDownBox.PropertyName Then
					Dim shrData As Short
					shrData = CShort(Val(senderText))

					'assign new value to the active WormGear
					props.SetValue(objWormGear, shrData)

					objTempNumericUpDownBox.intValue = CShort(props.GetValue(objWormGear))

					Exit For
				End If
			Next props
		ElseIf TypeOf objTempNumericUpDownBox.Components.Item(1) Is SplineExternal Then
			Dim objSplineExternal As SplineExternal = CType(objTempNumericUpDownBox.Components.Item(1), SplineExternal)
			Dim props As System.Reflection.PropertyInfo
			For Each props In GetType(SplineExternal).GetProperties
				If props.Name = objTempNumericUpDownBox.PropertyName Then
					Dim shrData As Short
					shrData = CShort(Val(senderText))

					'The application automatically checks for a valid number of teeth based
					'on the current module, and pitch diameter. The rule for the spline
					'teeth for a given pitch diameter is that adjacent teeth * the module
					'cannot differ by more than 0.05mm.
					'NOTE that we'll also allow number of teeth to be > 500 without validation.
					'This is in case users have teeth numbers that fall outside of the table
					'that are in the old DIN 5480 standard.
					If props.Name = "Number_of_teeth" And objSplineEXT.Standard = SplineInherit.InternationalStandard.DIN_5480 Then
						' This check reads the objSplineEXT field, not the local
						' objSplineExternal. When blnDINTeethCheck rejects a count below 500, the
						' count moves one more tooth in the direction the user stepped. For
						' example, with 20 teeth stored and 23 entered, 24 is used. An equal count
						' stays as entered.
						If Not Formulas.blnDINTeethCheck(objSplineEXT.dblModule, shrData) Then
							If shrData < 500 Then
								If objSplineEXT.Number_of_teeth > shrData Then
									shrData = shrData - 1
								ElseIf objSplineEXT.Number_of_teeth < shrData Then
									shrData = shrData + 1
								End If
							End If
						End If

						' On this path the property is not set here and the box's intValue is not
						' refreshed. The count and module go only to
						' SetDIN5480_Ref_Dia_and_Modification, and Exit For also skips the
						' internal-spline loop below.
						frmGearTrax.SetDIN5480_Ref_Dia_and_Modification(objSplineEXT.dblModule, shrData)

						Exit For
					End If

					'assign new value to the active SplineExternal
					props.SetValue(objSplineExternal, shrData)

					objTempNumericUpDownBox.intValue = CShort(props.GetValue(objSplineExternal))

					If objTempNumericUpDownBox.Components.Count > 1 Then
						'if we have more than one member then set the components.
						Dim shrCounter As Short
						Dim objSplineINT As SplineInternal
						' Each member from position 2 on is cast to SplineInternal and given the
						' same property value, so every internal spline in the box follows the
						' external one. A member of another type here makes CType throw.
						For shrCounter = 2 To objTempNumericUpDownBox.Components.Count
							objSplineINT = CType(objTempNumericUpDownBox.Components.Item(shrCounter), SplineInternal)
							Dim objSplineIntProperties As System.Reflection.PropertyInfo
							For Each objSplineIntProperties In GetType(SplineInternal).GetProperties()
								If objSplineIntProperties.Name = objTempNumericUpDownBox.PropertyName Then
									objSplineIntProperties.SetValue(objSplineINT, shrData)
								End If
							Next objSplineIntProperties
						Next shrCounter
					End If

					Exit For
				End If
			Next props
		ElseIf TypeOf objTempNumericUpDownBox.Components.Item(1) Is CycloidalSet Then
			Dim objCycloidalSet As CycloidalSet = CType(objTempNumericUpDownBox.Components.Item(1), CycloidalSet)
			Dim props As System.Reflection.PropertyInfo
			For Each props In GetType(CycloidalSet).GetProperties
				If props.Name = objTempNumericUpDownBox.PropertyName Then
					Dim shrData As Short
					shrData = CShort(Val(senderText))

					'assign new value to the active CycloidalSet
					props.SetValue(objCycloidalSet, shrData)

					objTempNumericUpDownBox.intValue = CShort(props.GetValue(objCycloidalSet))

					Exit For
				End If
			Next props
		ElseIf TypeOf objTempNumericUpDownBox.Components.Item(1) Is Elliptical Then
			Dim objElliptical As Elliptical = CType(objTempNumericUpDownBox.Components.Item(1), Elliptical)
			Dim props As System.Reflection.PropertyInfo
			For Each props In GetType(Elliptical).GetProperties
				If props.Name = objTempNumericUpDownBox.PropertyName Then
					Dim shrData As Short
					shrData = CShort(Val(senderText))

					'assign new value to the active Elliptical
					props.SetValue(objElliptical, shrData)

					objTempNumericUpDownBox.intValue = CShort(props.GetValue(objElliptical))

					Exit For
				End If
			Next props
		ElseIf TypeOf objTempNumericUpDownBox.Components.Item(1) Is PlanetarySetup Then
			' The write goes to the objPlanetarySetup field. Components.Item(1) is used only for
			' the type test above.
			Dim props As System.Reflection.PropertyInfo
			For Each props In GetType(PlanetarySetup).GetProperties
				If props.Name = objTempNumericUpDownBox.PropertyName Then
					'Planetary Setup no longer has any individual components.

					If Not objTempNumericUpDownBox.IsReadOnly Then
						' Read-only boxes skip the write but still reach the recalculation below.
						' The text is parsed as Single, so "2.5" reaches the setup unrounded.
						Dim sngData As Single = CSng(Val(senderText))
						props.SetValue(objPlanetarySetup, sngData)

						' blnUseSingleValue picks which of the box's two value fields receives the
						' stored value.
						If objTempNumericUpDownBox.blnUseSingleValue Then
							objTempNumericUpDownBox.sngValue = CShort(props.GetValue(objPlanetarySetup))
						Else
							objTempNumericUpDownBox.intValue = CShort(props.GetValue(objPlanetarySetup))
						End If
						If objTempNumericUpDownBox.Components.Count > 1 Then
							'if we have more than one member then set the components.
							Dim shrCounter As Short
							For shrCounter = 2 To objTempNumericUpDownBox.Components.Count
								' This loop reassigns the objPlanetarySetup field. Afterwards it
								' refers to the last member, and the ValueChanged call below runs
								' on that member.
								objPlanetarySetup = objTempNumericUpDownBox.Components.Item(shrCounter)
								props.SetValue(objPlanetarySetup, senderText)
							Next shrCounter
						End If
					End If
					' The changed property name picks the matching recalculation.
					' nudNumberofPlanets and any other name run none.
					Select Case objTempNumericUpDownBox.PropertyName
						Case "sngSun"
							objPlanetarySetup.Sun_ValueChanged()

						Case "sngPlanet1"
							objPlanetarySetup.Planet1_ValueChanged()

						Case "sngPlanet2"
							objPlanetarySetup.Planet2_ValueChanged()

						Case "sngRing"
							objPlanetarySetup.Ring_ValueChanged()

						Case "sngRingPlus"
							objPlanetarySetup.RingPlus_ValueChanged()

						Case "nudNumberofPlanets"
							'no validation required.

					End Select
					Exit For
				End If
			Next props
			' Runs after the planetary scan ends, whether or not a property matched.
			ResetValuesAll()
		End If

		' Runs for every branch, including when nothing was written.
		UpdateTABs()
	End Sub
	''' <summary>
	''' Makes one gear family current by setting objAssemblyGearTeq, objActiveComponent and
	''' colActive to that family's objects, selecting its tab in objFormControls and recording the
	''' tab index. For 0 to 8 the index equals iScreen. Any other value changes none of these
	''' fields, yet the zoom check after the Select still runs with the previous index. That check
	''' zooms to fit when frmGearTrax.cI holds 0 at the index.
	''' </summary>
	Private Sub SwitchComponentScreen(ByVal iScreen As Short)
		Select Case iScreen
			Case 0
				objAssemblyGearTeq = objSpurAssy
				objActiveComponent = objSpurGear2
				colActive = colControlsSpur
				objFormControls.GearTraxTabs = FormControls.enmGearTraxTabs.Spur_Helical
				tabGearTraxSelectedIndex = 0

			Case 1
				objAssemblyGearTeq = objBevelAssy
				objActiveComponent = objBevel02
				colActive = colControlsBevel
				objFormControls.GearTraxTabs = FormControls.enmGearTraxTabs.Bevel_Gears
				tabGearTraxSelectedIndex = 1

			Case 2
				objActiveComponent = objSprocket01
				objAssemblyGearTeq = objSprocketAssy
				colActive = colControlsSprocket
				objFormControls.GearTraxTabs = FormControls.enmGearTraxTabs.Sprockets
				tabGearTraxSelectedIndex = 2

			Case 3
				objActiveComponent = objGearBelt01
				objAssemblyGearTeq = objGearBeltAssy
				colActive = colControlsGearBelt
				objFormControls.GearTraxTabs = FormControls.enmGearTraxTabs.Synchronous_Belt_Pulleys
				tabGearTraxSelectedIndex = 3

			Case 4
				objActiveComponent = objPulley01
				objAssemblyGearTeq = objPulleyAssy
				colActive = colControlsBeltPulleys
				objFormControls.GearTraxTabs = FormControls.enmGearTraxTabs.Belt_Pulleys
				tabGearTraxSelectedIndex = 4

			Case 5
				objActiveComponent = objWorm01
				objAssemblyGearTeq = objWormAssy
				colActive = colControlsWormGears
				objFormControls.GearTraxTabs = FormControls.enmGearTraxTabs.Worm_Gears
				tabGearTraxSelectedIndex = 5

			Case 6
				' The spline screen makes the internal spline active, while the LostFocus handler
				' above reads the external spline through objSplineEXT.
				objActiveComponent = objSplineINT
				objAssemblyGearTeq = objSplineAssy
				colActive = colControlsSplines
				objFormControls.GearTraxTabs = FormControls.enmGearTraxTabs.Splines
				tabGearTraxSelectedIndex = 6

			Case 7
				objActiveComponent = objCycloidalSet
				objAssemblyGearTeq = objCycloidalAssy
				' Only the cycloidal and elliptical cases set objActivePosition. The other cases
				' leave whatever value it already held.
				objActivePosition = objAPCycloidal
				colActive = colControlsCycloidal
				objFormControls.GearTraxTabs = FormControls.enmGearTraxTabs.Cycloidal
				tabGearTraxSelectedIndex = 7

			Case 8
				objActiveComponent = objEllipticalGear
				objAssemblyGearTeq = objEllipticalAssy
				objActivePosition = objAPElliptical1
				colActive = colControlsElliptical
				objFormControls.GearTraxTabs = FormControls.enmGearTraxTabs.Elliptical
				tabGearTraxSelectedIndex = 8
				' The elliptical gear is recalculated on every switch to its screen, before the
				' zoom check runs.
				objEllipticalGear.Recalculate()

		End Select
		' A family's first view is fitted to its parts.
		If frmGearTrax.cI(tabGearTraxSelectedIndex) = 0 Then frmGearTrax.subZoomToFit()
	End Sub
End Class
