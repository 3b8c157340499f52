Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Soap

Partial Public Class Form1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Message shown by any action that requires PRO mode when DefaultGTX.PROMode is False; it is
	''' shown with OK only, so the action is simply skipped.
	''' </summary>
	Private Const strPROFeature As String = "This is a PRO feature and cannot be changed because the standard version is active."


	''' <summary>
	''' Handles a mouse-up on a ButtonTxtKC in one of two ways. With blnEditLabel True it opens the
	''' label for in-place editing and returns at once. Otherwise it runs the action chosen by the
	''' button's UniqueName and then repaints PIX.
	''' </summary>
	Private Sub ButtonTxtKC_MouseUp(myBT As GearTrax.ButtonTxtKC, blnEditLabel As Boolean)
		If blnEditLabel = True Then
			' The edit box is placed over objActiveControl rather than myBT, so the control being
			' edited is whichever one is currently active.
			Dim objBT As ButtonTxtKC = objActiveControl
			Text1.Left = objBT.Left
			Text1.TextAlign = HorizontalAlignment.Left
			Text1.Top = objBT.Top
			' The two captions are shown joined as one editable string. For example, Text1
			' "Module" and Text2 "mm" give "Module | mm", while an empty Text2 gives just
			' "Module".
			If objBT.Text2 <> "" Then
				Text1.Text = objBT.Text1 & " | " & objBT.Text2
			Else
				Text1.Text = objBT.Text1
			End If
			' The width is fixed at 200 rather than taken from the button, so long labels stay
			' editable; only height and position follow the button.
			Text1.Width = 200
			Text1.Height = objBT.Height
			Text1.ReadOnly = False
			Text1.BackColor = Color.Yellow
			Text1.Visible = True
			Text1.Enabled = True
			Text1.Focus()
			Text1.BorderStyle = BorderStyle.None
			Text1.Multiline = False
			objBT = Nothing
			' Leaving here skips the action dispatch and the final PIX.Refresh, so a label edit
			' never triggers a button action.
			Exit Sub
		End If
		' The flag is cleared before dispatch. Afterwards it is True only if the branch that ran
		' set it, so any branch that does not set it leaves the flag False.
		blnKeep_grdDataAlive = False
		Dim strName As String = myBT.UniqueName

		' Dispatch is by exact UniqueName. A name that matches no Case does nothing except the
		' PIX.Refresh at the end.
		Select Case strName
			Case "btnSpurPlanetOK" '2242
				'OK has been selected on Spur PlanetarySetup dialog
				If DefaultGTX.PROMode = True Then
					objPlanetarySetup.SetUpPlanetary()
				Else
					MessageBox.Show(strPROFeature, "GearTrax", MessageBoxButtons.OK)
				End If
			Case "btnSpurPlanetCancel" '2242
				'Cancel has been selected on Spur PlanetarySetup dialog
			Case "btnSpurLoadDefaultAnno" '2246
				' A default annotation is requested for the object shown in grdData. If one comes
				' back, it is given to both gears of the pair, so the two stay in step.
				Dim objDummy = frmGearTrax.GetDefaultAnnotation(grdData.SelectedObject)
				If Not objDummy Is Nothing Then
					DefaultGTX.objSpurGear2.Annotation = CType(objDummy, AnnotationSpur)
					DefaultGTX.objSpurGear1.Annotation = CType(objDummy, AnnotationSpur)
				End If
				' The grid is rebound even when no default was returned, so it always shows the
				' annotation the gear now holds.
				grdData.SelectedObject = DefaultGTX.objSpurGear2.Annotation
				'Prevent grdData from being deleted at the end of the routine
				blnKeep_grdDataAlive = True
			Case "btnSpurSaveasDefault" '2263
				frmGearTrax.SaveDefaultAnnotation()
				blnKeep_grdDataAlive = True
			Case "btnSpurInsertasTable" '2258
				' The first argument selects the output form: False inserts a table and True
				' inserts text, matching the case names. Only the spur branches pass the helical
				' checkbox; every other gear type passes False there.
				CadRoutines.InsertAnnotations(False, DefaultGTX.objSpurGear2, chkForHelicalGear.Checked, chkLegacyGearTrax.Checked)
				blnKeep_grdDataAlive = True
			Case "btnSpurInsertasText" '2269
				CadRoutines.InsertAnnotations(True, DefaultGTX.objSpurGear2, chkForHelicalGear.Checked, chkLegacyGearTrax.Checked)
				blnKeep_grdDataAlive = True
			Case "btnBevelLoadDefaultAnno" '2356
				Dim objDummy = frmGearTrax.GetDefaultAnnotation(grdData.SelectedObject)
				If Not objDummy Is Nothing Then
					DefaultGTX.objBevel01.Annotation = CType(objDummy, AnnotationBevel)
					DefaultGTX.objBevel02.Annotation = CType(objDummy, AnnotationBevel)
				End If
				grdData.SelectedObject = DefaultGTX.objBevel01.Annotation
				'Prevent grdData from being deleted at the end of the routine
				blnKeep_grdDataAlive = True
			Case "btnBevelSaveasDefault" '2363
				frmGearTrax.SaveDefaultAnnotation()
				'Prevent grdData from being deleted at the end of the routine
				blnKeep_grdDataAlive = True
			Case "btnBevelInsertasTable" '2358
				' The bevel, sprocket, pulley, gear belt, worm, elliptical and cycloidal branches
				' follow the same four-action pattern as the spur ones, each bound to its own
				' DefaultGTX object.
				CadRoutines.InsertAnnotations(False, DefaultGTX.objBevel01, False, chkLegacyGearTrax.Checked)
				blnKeep_grdDataAlive = True
			Case "btnBevelInsertasText" '2369
				CadRoutines.InsertAnnotations(True, DefaultGTX.objBevel01, False, chkLegacyGearTrax.Checked)
				blnKeep_grdDataAlive = True
			Case "btnSprocketLoadDefaultAnno" '2466
				Dim objDummy = frmGearTrax.GetDefaultAnnotation(grdData.SelectedObject)
				If Not objDummy Is Nothing Then
					' Sprocket, pulley, gear belt, worm, elliptical and cycloidal have a single
					' annotated object each, so a loaded default is assigned once rather than to a
					' pair.
					DefaultGTX.objSprocket01.Annotation = CType(objDummy, AnnotationSprocket)
				End If
				grdData.SelectedObject = DefaultGTX.objSprocket01.Annotation
				'Prevent grdData from being deleted at the end of the routine
				blnKeep_grdDataAlive = True
			Case "btnSprocketSaveasDefault" '2473
				frmGearTrax.SaveDefaultAnnotation()
				'Prevent grdData from being deleted at the end of the routine
				blnKeep_grdDataAlive = True
			Case "btnSprocketInsertasTable" '2468
				CadRoutines.InsertAnnotations(False, DefaultGTX.objSprocket01, False, chkLegacyGearTrax.Checked)
				blnKeep_grdDataAlive = True
			Case "btnSprocketInsertasText" '2479
				CadRoutines.InsertAnnotations(True, DefaultGTX.objSprocket01, False, chkLegacyGearTrax.Checked)
				blnKeep_grdDataAlive = True
			Case "btnBeltPulleysLoadDefaultAnno" '2565
				Dim objDummy = frmGearTrax.GetDefaultAnnotation(grdData.SelectedObject)
				If Not objDummy Is Nothing Then
					DefaultGTX.objPulley01.Annotation = CType(objDummy, AnnotationBeltPulley)
				End If
				grdData.SelectedObject = DefaultGTX.objPulley01.Annotation
				'Prevent grdData from being deleted at the end of the routine
				blnKeep_grdDataAlive = True
			Case "btnBeltPulleysSaveasDefault" '2572
				frmGearTrax.SaveDefaultAnnotation()
				'Prevent grdData from being deleted at the end of the routine
				blnKeep_grdDataAlive = True
			Case "btnBeltPulleysInsertasTable" '2567
				CadRoutines.InsertAnnotations(False, DefaultGTX.objPulley01, False, chkLegacyGearTrax.Checked)
				blnKeep_grdDataAlive = True
			Case "btnBeltPulleysInsertasText" '2578
				CadRoutines.InsertAnnotations(True, DefaultGTX.objPulley01, False, chkLegacyGearTrax.Checked)
				blnKeep_grdDataAlive = True
			Case "btnGearBeltLoadDefaultAnno" '3080
				Dim objDummy = frmGearTrax.GetDefaultAnnotation(grdData.SelectedObject)
				If Not objDummy Is Nothing Then
					DefaultGTX.objGearBelt01.Annotation = CType(objDummy, AnnotationGearBelt)
				End If
				grdData.SelectedObject = DefaultGTX.objGearBelt01.Annotation
				'Prevent grdData from being deleted at the end of the routine
				blnKeep_grdDataAlive = True
			Case "btnGearBeltSaveasDefault" '3087
				frmGearTrax.SaveDefaultAnnotation()
				'Prevent grdData from being deleted at the end of the routine
				blnKeep_grdDataAlive = True
			Case "btnGearBeltInsertasTable" '3082
				CadRoutines.InsertAnnotations(False, DefaultGTX.objGearBelt01, False, chkLegacyGearTrax.Checked)
				blnKeep_grdDataAlive = True
			Case "btnGearBeltInsertasText" '3093
				CadRoutines.InsertAnnotations(True, DefaultGTX.objGearBelt01, False, chkLegacyGearTrax.Checked)
				blnKeep_grdDataAlive = True
			Case "btnWGSLoadDefaultAnno" '3219
				Dim objDummy = frmGearTrax.GetDefaultAnnotation(grdData.SelectedObject)
				If Not objDummy Is Nothing Then
					DefaultGTX.objWorm01.Annotation = CType(objDummy, AnnotationWorm)
				End If
				grdData.SelectedObject = DefaultGTX.objWorm01.Annotation
				'Prevent grdData from being deleted at the end of the routine
				blnKeep_grdDataAlive = True
			Case "btnWGSSaveasDefault" '3226
				frmGearTrax.SaveDefaultAnnotation()
				'Prevent grdData from being deleted at the end of the routine
				blnKeep_grdDataAlive = True
			Case "btnWGSInsertasTable" '3221
				CadRoutines.InsertAnnotations(False, DefaultGTX.objWorm01, False, chkLegacyGearTrax.Checked)
				blnKeep_grdDataAlive = True
			Case "btnWGSInsertasText" '3232
				CadRoutines.InsertAnnotations(True, DefaultGTX.objWorm01, False, chkLegacyGearTrax.Checked)
				blnKeep_grdDataAlive = True
			Case "btnSplineLoadDefaultAnno" '3322
				Dim objDummy = frmGearTrax.GetDefaultAnnotation(grdData.SelectedObject)
				If Not objDummy Is Nothing Then
					' Unlike the other load branches, the spline one assigns the returned object
					' without a cast and targets Default1.objActiveComponent instead of a fixed
					' DefaultGTX member.
					Default1.objActiveComponent.Annotation = objDummy
				End If
				grdData.SelectedObject = Default1.objActiveComponent.Annotation
				'Prevent grdData from being deleted at the end of the routine
				blnKeep_grdDataAlive = True
			Case "btnSplineSaveasDefault" '3218
				frmGearTrax.SaveDefaultAnnotation()
				'Prevent grdData from being deleted at the end of the routine
				blnKeep_grdDataAlive = True
			Case "btnSplineInsertasTable" '3325
				' Two spline objects exist, so the user picks one. Yes means external, No means
				' internal, and Cancel inserts nothing, though the grid is still kept alive below.
				Dim result As DialogResult = MessageBox.Show("Click Yes for the External Spline, No for the Internal Spline or Cancel to quit.", "GearTrax", MessageBoxButtons.YesNoCancel)
				If result = DialogResult.Yes Then
					CadRoutines.InsertAnnotations(False, DefaultGTX.objSplineEXT, False, chkLegacyGearTrax.Checked)
				ElseIf result = DialogResult.No Then
					CadRoutines.InsertAnnotations(False, DefaultGTX.objSplineINT, False, chkLegacyGearTrax.Checked)
				End If
				blnKeep_grdDataAlive = True
			Case "btnSplineInsertasText" '3336
				Dim result As DialogResult = MessageBox.Show("Click Yes for the External Spline, No for the Internal Spline or Cancel to quit.", "GearTrax", MessageBoxButtons.YesNoCancel)
				If result = DialogResult.Yes Then
					CadRoutines.InsertAnnotations(True, DefaultGTX.objSplineEXT, False, chkLegacyGearTrax.Checked)
				ElseIf result = DialogResult.No Then
					CadRoutines.InsertAnnotations(True, DefaultGTX.objSplineINT, False, chkLegacyGearTrax.Checked)
				End If
				blnKeep_grdDataAlive = True
			Case "btnEllipticalLoadDefaultAnno" '2687
				Dim objDummy = frmGearTrax.GetDefaultAnnotation(grdData.SelectedObject)
				If Not objDummy Is Nothing Then
					DefaultGTX.objEllipticalGear.Annotation = CType(objDummy, AnnotationElliptical)
				End If
				grdData.SelectedObject = DefaultGTX.objEllipticalGear.Annotation
				'Prevent grdData from being deleted at the end of the routine
				blnKeep_grdDataAlive = True
			Case "btnEllipticalSaveasDefault" '2694
				frmGearTrax.SaveDefaultAnnotation()
				'Prevent grdData from being deleted at the end of the routine
				blnKeep_grdDataAlive = True
			Case "btnEllipticalInsertasTable" '2689
				CadRoutines.InsertAnnotations(False, DefaultGTX.objEllipticalGear, False, chkLegacyGearTrax.Checked)
				blnKeep_grdDataAlive = True
			Case "btnEllipticalInsertasText" '2700
				CadRoutines.InsertAnnotations(True, DefaultGTX.objEllipticalGear, False, chkLegacyGearTrax.Checked)
				blnKeep_grdDataAlive = True
			Case "btnCycloidalLoadDefaultAnno" '2809
				Dim objDummy = frmGearTrax.GetDefaultAnnotation(grdData.SelectedObject)
				If Not objDummy Is Nothing Then
					DefaultGTX.objCycloidalSet.Annotation = CType(objDummy, AnnotationCycloidal)
				End If
				grdData.SelectedObject = DefaultGTX.objCycloidalSet.Annotation
				'Prevent grdData from being deleted at the end of the routine
				blnKeep_grdDataAlive = True
			Case "btnCycloidalSaveasDefault" '2816
				frmGearTrax.SaveDefaultAnnotation()
				'Prevent grdData from being deleted at the end of the routine
				blnKeep_grdDataAlive = True
			Case "btnCycloidalInsertasTable" '2811
				CadRoutines.InsertAnnotations(False, DefaultGTX.objCycloidalSet, False, chkLegacyGearTrax.Checked)
				blnKeep_grdDataAlive = True
			Case "btnCycloidalInsertasText" '2822
				CadRoutines.InsertAnnotations(True, DefaultGTX.objCycloidalSet, False, chkLegacyGearTrax.Checked)
				blnKeep_grdDataAlive = True
			Case "btnExportCompanyStandards" '3009
				' The three company standards are gathered in the order CS1, CS2, CS3 into one
				' CompanyStandards container, which is SOAP-serialized as a single object.
				Dim cstd As CompanyStandards = New CompanyStandards()
				cstd.Items.Add(Default1.objOptions.objCS1)
				cstd.Items.Add(Default1.objOptions.objCS2)
				cstd.Items.Add(Default1.objOptions.objCS3)

				With frmGearTrax.SaveFileDialog1
					.CheckFileExists = False
					.Filter = "*.xml|*.xml"
					.FilterIndex = 2
					.Title = "Export Company Standards"
					.FileName = "*.xml"

					If .ShowDialog = DialogResult.OK Then
						Dim formatter As New SoapFormatter(Nothing, New StreamingContext(StreamingContextStates.File))
						' FileMode.Create overwrites any existing file of the chosen name.
						Dim stream As New IO.FileStream(.FileName, IO.FileMode.Create)
						formatter.Serialize(stream, cstd)
						stream.Close()
					End If
				End With
			Case "btnImportCompanyStandards" '3012
				Dim cstd As CompanyStandards = New CompanyStandards()
				With frmGearTrax.OpenFileDialog1
					.ShowReadOnly = True
					.Filter = "*.xml|*.xml"
					.FilterIndex = 2
					.Title = "Import Company Standards"
					.FileName = "*.xml"

					If .ShowDialog = DialogResult.OK Then
						'convert in case the .xml file from the previous version is being used
						Default1.ConvertFile(.FileName)
						' ConvertFile runs on the chosen path before reading. The formatter's
						' Binder is set before Deserialize so that it takes part in resolving the
						' type names stored in the file.
						Dim formatter As New SoapFormatter(Nothing, New StreamingContext(StreamingContextStates.File))
						formatter.Binder = New SoapTypeBinder
						Dim stream As IO.FileStream = Nothing
						stream = New IO.FileStream(.FileName, IO.FileMode.Open)
						Dim cs1 As CompanyStandard
						' Any read or cast failure shows "Invalid file." and exits. The three
						' standards in Default1.objOptions stay unchanged, and PIX.Refresh and
						' ResetValue are skipped.
						Try
							cstd = CType(formatter.Deserialize(stream), CompanyStandards)
						Catch ex As Exception
							MessageBox.Show("Invalid file.")
							stream.Close()
							Exit Sub
						End Try
						stream.Close()

						' Items(1), Items(2) and Items(3) map to objCS1, objCS2 and objCS3 in
						' turn. Five fields are copied into the existing objects instead of
						' replacing them, so anything already holding those objects sees the new
						' values, and any other fields of the imported standards are ignored.
						cs1 = CType(cstd.Items(1), CompanyStandard)

						With Default1.objOptions.objCS1
							.Coefficient_Addendum = cs1.Coefficient_Addendum
							.Coefficient_Clearance = cs1.Coefficient_Clearance
							.Coefficient_Clearance_Additional = cs1.Coefficient_Clearance_Additional
							.Coefficient_Fillet = cs1.Coefficient_Fillet
							.Pressure_Angle_Normal = cs1.Pressure_Angle_Normal
						End With

						cs1 = CType(cstd.Items(2), CompanyStandard)

						With Default1.objOptions.objCS2
							.Coefficient_Addendum = cs1.Coefficient_Addendum
							.Coefficient_Clearance = cs1.Coefficient_Clearance
							.Coefficient_Clearance_Additional = cs1.Coefficient_Clearance_Additional
							.Coefficient_Fillet = cs1.Coefficient_Fillet
							.Pressure_Angle_Normal = cs1.Pressure_Angle_Normal
						End With

						cs1 = CType(cstd.Items(3), CompanyStandard)

						With Default1.objOptions.objCS3
							.Coefficient_Addendum = cs1.Coefficient_Addendum
							.Coefficient_Clearance = cs1.Coefficient_Clearance
							.Coefficient_Clearance_Additional = cs1.Coefficient_Clearance_Additional
							.Coefficient_Fillet = cs1.Coefficient_Fillet
							.Pressure_Angle_Normal = cs1.Pressure_Angle_Normal
						End With
					End If

					' This lies outside the If, so it runs whether the dialog returned OK or was
					' cancelled.
					ResetValue(colSpurExpAGMA)
				End With
			' Each of these actions answers to two names, so either spelling of the button's
			' UniqueName triggers it.
			Case "Save_Color_Font_Style", "btnSaveColorFontStyle" '2257
				SaveColorStyle()
			Case "Load_Color_Font_Style", "btnLoadColorFontStyle" '3029
				LoadColorStyle()
			Case "Save_Language", "btnSaveLanguage" '2266
				SaveLanguage()
				' After saving, the user is told where the language files live: the Languages
				' subfolder under Default1.Path_Options().
				MessageBox.Show("Please share your language changes with Oblavio and other users. The files are located in " & Default1.Path_Options() & "\Languages\ folder. Please send to support@oblavio.com Thank you!", "GearTrax", MessageBoxButtons.OK)
			Case "btnExportLanguage" '2265
				ExportLanguage()
			Case "btnImportLanguage" '2264
				ImportLanguage()
		End Select
		' Every dispatched action ends with a repaint. Only the label-edit path and the failed
		' import return before reaching it.
		PIX.Refresh()
	End Sub


	''' <summary>
	''' Handles a mouse-up on a RadioButtonKC. It moves focus to PIX first, syncs the planetary
	''' setup when the button belongs to one, and then refreshes all tabs and values for any radio
	''' button.
	''' </summary>
	Private Sub RadioButtonKC_MouseUp(myRB As RadioButtonKC, e As System.Windows.Forms.MouseEventArgs)

		PIX.Focus()

		' Planetary handling applies only when the button's Components(1) is a PlanetarySetup;
		' other radio buttons go straight to the refresh below.
		If TypeOf myRB.Components(1) Is PlanetarySetup Then
			With myRB
				.Checked = True
				' Exclusivity is enforced by hand. The clicked button is checked and every button
				' in its colOtherButtons is cleared, so selection follows that list rather than
				' the container.
				For Each RB As RadioButtonKC In .colOtherButtons
					RB.Checked = False
				Next RB
			End With
			' The four radio states are copied into objPlanetarySetup only after exclusivity is
			' applied, so at most one of these flags is True when the clicked button's
			' colOtherButtons covers the others.
			objPlanetarySetup.blnSun = radSun.Checked
			objPlanetarySetup.blnPlanet1 = radPlanet1.Checked
			objPlanetarySetup.blnPlanet2 = radPlanet2.Checked
			objPlanetarySetup.blnRing = radRing.Checked

			' The member whose radio is checked gets a read-only numeric box. For example,
			' checking radSun locks nudSun and leaves nudPlanet1, nudPlanet2 and nudRing editable.
			nudSun.IsReadOnly = radSun.Checked
			nudPlanet1.IsReadOnly = radPlanet1.Checked
			nudPlanet2.IsReadOnly = radPlanet2.Checked
			nudRing.IsReadOnly = radRing.Checked
		End If

		' UpdateTABs runs before ResetValuesAll for every radio button, planetary or not, so the
		' tabs reflect the new state before values are reset.
		DefaultGTX.UpdateTABs()
		ResetValuesAll()
	End Sub


End Class
