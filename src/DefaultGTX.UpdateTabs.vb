' Sets which input boxes on the current design tab can be edited, and the main window title, so
' that they match the options held by the design objects. One routine reads the selected tab index
' and checks the option that governs that tab's object: the gear standard, the manufacturing
' method, the double-pitch flag, the spline standard with its tolerance class, or the cycloidal
' set type. It then switches groups of text boxes between read-only and editable, or changes a
' caption. It does nothing while a file is being opened or the main form is starting. Otherwise it
' ends by repainting the picScreen control of frmGearTrax, even when setting the controls fails.
Partial Module DefaultGTX


    ''' <summary>
    ''' Takes no parameters and returns nothing. All input comes from shared state: the opening and
    ''' starting flags, PROMode, tabGearTraxSelectedIndex and the design objects. All output goes
    ''' onto controls. Calling it again is harmless because each branch gives every control it
    ''' handles a fixed value instead of toggling it.
    ''' </summary>
    Public Sub UpdateTABs()

        ' Both branches of the PROMode test below assign this before its one use at the end of the
        ' Try block.
        Dim strTitle As String

        ' When any of these three guards returns, no control, no title and no repaint is touched.
        ' The tabs keep whatever state they had until a later call runs past the guards.
        If blnOpeningFile = True Then Exit Sub
        ' This Nothing test has to come before the blnStarting read. That read lies outside the
        ' Try block, so reading it on a missing form would throw out of the routine.
        If frmGearTrax Is Nothing = True Then Exit Sub
        If frmGearTrax.blnStarting = True Then Exit Sub

        ' Only the major part of the application version goes into the title. For example, version
        ' 5.2.1 with PROMode on gives "GearTraxPRO-5", and with PROMode off gives "GearTrax-5".
        If PROMode = True Then
            strTitle = "GearTraxPRO-" & My.Application.Info.Version.Major.ToString
        Else
            strTitle = "GearTrax-" & My.Application.Info.Version.Major.ToString
        End If

        ' Any exception raised while setting the controls is caught and discarded. The rest of the
        ' block, including the title assignment, is then skipped. Execution still reaches the
        ' picScreen repaint after End Try.
        Try
            ' Only the final title assignment uses this With target. The unqualified control names
            ' inside are not resolved against Form1, because a With block only applies to member
            ' names written with a leading dot.
            With Form1
                ' Cases are matched by value, so their out-of-order listing has no effect. Tab
                ' indices 3 and 4, and any other index not listed, change no controls; only the
                ' title is then set.
                Select Case tabGearTraxSelectedIndex
                    Case 0 'Spur Gears
                        With objSpurGear1
                            ' Each of the three branches sets all 26 spur text boxes. Switching
                            ' between standards therefore never leaves a box in the state the
                            ' previous standard gave it.
                            Select Case .Gear_Standard
                                ' With custom coefficients, only the two pressure angle boxes
                                ' accept typing. The other 24 boxes come in pairs, one ending in p
                                ' and one in g for each dimension, and all of them stay read-only.
                                Case Spur.Standards.Custom_Coefficients
                                    txtSpurPressureAngle.IsReadOnly = False
                                    txtSpurPressureAngleNormal.IsReadOnly = False
                                    txtSpurMajorDiameterp.IsReadOnly = True
                                    txtSpurMajorDiameterg.IsReadOnly = True
                                    txtSpurMinorDiameterp.IsReadOnly = True
                                    txtSpurMinorDiameterg.IsReadOnly = True
                                    txtSpurAddendump.IsReadOnly = True
                                    txtSpurAddendumg.IsReadOnly = True
                                    txtSpurDedendump.IsReadOnly = True
                                    txtSpurDedendumg.IsReadOnly = True
                                    txtSpurFilletRadiusp.IsReadOnly = True
                                    txtSpurFilletRadiusg.IsReadOnly = True
                                    txtSpurToothThicknessp.IsReadOnly = True
                                    txtSpurToothThicknessg.IsReadOnly = True
                                    txtSpurTransversep.IsReadOnly = True
                                    txtSpurTransverseg.IsReadOnly = True
                                    txtSpurNormalp.IsReadOnly = True
                                    txtSpurNormalg.IsReadOnly = True
                                    txtSpurNormalMinp.IsReadOnly = True
                                    txtSpurNormalMing.IsReadOnly = True
                                    txtTransverseSpaceWidthp.IsReadOnly = True
                                    txtTransverseSpaceWidthg.IsReadOnly = True
                                    txtNormalSpaceWidthp.IsReadOnly = True
                                    txtNormalSpaceWidthg.IsReadOnly = True
                                    txtNormalSpaceWidthMaxp.IsReadOnly = True
                                    txtNormalSpaceWidthMaxg.IsReadOnly = True

                                ' Free_Form is the only spur option that unlocks all 26 boxes.
                                ' These include the diameters, addendum, dedendum, fillet radius,
                                ' tooth thickness, transverse and normal values, and the space
                                ' widths.
                                Case Spur.Standards.Free_Form
                                    txtSpurPressureAngle.IsReadOnly = False
                                    txtSpurPressureAngleNormal.IsReadOnly = False
                                    txtSpurMajorDiameterp.IsReadOnly = False
                                    txtSpurMajorDiameterg.IsReadOnly = False
                                    txtSpurMinorDiameterp.IsReadOnly = False
                                    txtSpurMinorDiameterg.IsReadOnly = False
                                    txtSpurAddendump.IsReadOnly = False
                                    txtSpurAddendumg.IsReadOnly = False
                                    txtSpurDedendump.IsReadOnly = False
                                    txtSpurDedendumg.IsReadOnly = False
                                    txtSpurFilletRadiusp.IsReadOnly = False
                                    txtSpurFilletRadiusg.IsReadOnly = False
                                    txtSpurToothThicknessp.IsReadOnly = False
                                    txtSpurToothThicknessg.IsReadOnly = False
                                    txtSpurTransversep.IsReadOnly = False
                                    txtSpurTransverseg.IsReadOnly = False
                                    txtSpurNormalp.IsReadOnly = False
                                    txtSpurNormalg.IsReadOnly = False
                                    txtSpurNormalMinp.IsReadOnly = False
                                    txtSpurNormalMing.IsReadOnly = False
                                    txtTransverseSpaceWidthp.IsReadOnly = False
                                    txtTransverseSpaceWidthg.IsReadOnly = False
                                    txtNormalSpaceWidthp.IsReadOnly = False
                                    txtNormalSpaceWidthg.IsReadOnly = False
                                    txtNormalSpaceWidthMaxp.IsReadOnly = False
                                    txtNormalSpaceWidthMaxg.IsReadOnly = False

                                ' Any Gear_Standard value other than the two above lands here and
                                ' locks all 26 boxes, the pressure angles included.
                                Case Else
                                    txtSpurPressureAngle.IsReadOnly = True
                                    txtSpurPressureAngleNormal.IsReadOnly = True
                                    txtSpurMajorDiameterp.IsReadOnly = True
                                    txtSpurMajorDiameterg.IsReadOnly = True
                                    txtSpurMinorDiameterp.IsReadOnly = True
                                    txtSpurMinorDiameterg.IsReadOnly = True
                                    txtSpurAddendump.IsReadOnly = True
                                    txtSpurAddendumg.IsReadOnly = True
                                    txtSpurDedendump.IsReadOnly = True
                                    txtSpurDedendumg.IsReadOnly = True
                                    txtSpurFilletRadiusp.IsReadOnly = True
                                    txtSpurFilletRadiusg.IsReadOnly = True
                                    txtSpurToothThicknessp.IsReadOnly = True
                                    txtSpurToothThicknessg.IsReadOnly = True
                                    txtSpurTransversep.IsReadOnly = True
                                    txtSpurTransverseg.IsReadOnly = True
                                    txtSpurNormalp.IsReadOnly = True
                                    txtSpurNormalg.IsReadOnly = True
                                    txtSpurNormalMinp.IsReadOnly = True
                                    txtSpurNormalMing.IsReadOnly = True
                                    txtTransverseSpaceWidthp.IsReadOnly = True
                                    txtTransverseSpaceWidthg.IsReadOnly = True
                                    txtNormalSpaceWidthp.IsReadOnly = True
                                    txtNormalSpaceWidthg.IsReadOnly = True
                                    txtNormalSpaceWidthMaxp.IsReadOnly = True
                                    txtNormalSpaceWidthMaxg.IsReadOnly = True

                            End Select
                        End With

                    Case 1 '2 Bevel Gears
                        ' Only Manufacturing_Method is read from the bevel object. The same eight
                        ' boxes are set in both branches, so the result depends on that one
                        ' property alone.
                        With objBevel01
                            Select Case .Manufacturing_Method
                                ' Only Free_Form unlocks the eight bevel boxes: addendum,
                                ' dedendum, pitch angle and face angle, each for p and g. Every
                                ' other manufacturing method makes all eight read-only.
                                Case Bevel.ManuFacturingMethod.Free_Form
                                    txtBevelAddendump.IsReadOnly = False
                                    txtBevelAddendumg.IsReadOnly = False
                                    txtBevelDedendump.IsReadOnly = False
                                    txtBevelDedendumg.IsReadOnly = False
                                    txtBevelPitchAnglep.IsReadOnly = False
                                    txtBevelPitchAngleg.IsReadOnly = False
                                    txtBevelFaceAnglep.IsReadOnly = False
                                    txtBevelFaceAngleg.IsReadOnly = False
                                Case Else
                                    txtBevelAddendump.IsReadOnly = True
                                    txtBevelAddendumg.IsReadOnly = True
                                    txtBevelDedendump.IsReadOnly = True
                                    txtBevelDedendumg.IsReadOnly = True
                                    txtBevelPitchAnglep.IsReadOnly = True
                                    txtBevelPitchAngleg.IsReadOnly = True
                                    txtBevelFaceAnglep.IsReadOnly = True
                                    txtBevelFaceAngleg.IsReadOnly = True
                            End Select
                        End With

                    Case 5 'Worm Gear Set
                        With objWorm01
                            Select Case .Gear_Standard
                                ' Five worm boxes are editable only under Custom_Coefficients: the
                                ' three coefficient boxes and both pressure angles. Every other
                                ' standard makes the same five read-only.
                                Case WormGearSet.Standards.Custom_Coefficients
                                    txtWGSCoefAdd.IsReadOnly = False
                                    txtWGSCoefClear.IsReadOnly = False
                                    txtWGSCoefFillet.IsReadOnly = False
                                    txtWGSPressureAngle.IsReadOnly = False
                                    txtWGSPressureAngleNormal.IsReadOnly = False
                                Case Else
                                    txtWGSCoefAdd.IsReadOnly = True
                                    txtWGSCoefClear.IsReadOnly = True
                                    txtWGSCoefFillet.IsReadOnly = True
                                    txtWGSPressureAngle.IsReadOnly = True
                                    txtWGSPressureAngleNormal.IsReadOnly = True
                            End Select
                        End With

                    Case 2 'Sprocket Drives
                        ' Only bSprocketDoublePitch is read here. It decides whether the double
                        ' pitch single duty check box can be used at all.
                        With objSprocket01
                            'Double Pitch Checked
                            If .bSprocketDoublePitch = True Then
                                ' Enabling the box leaves its Checked state untouched. It does not
                                ' restore a check that an earlier call cleared.
                                chkDoublePitchSingleDuty.Enabled = True
                            Else
                                ' The box is cleared as well as disabled, so the single duty
                                ' option cannot stay selected while the user is unable to change
                                ' it. For example, turning double pitch off with the box checked
                                ' leaves it unchecked and greyed out.
                                chkDoublePitchSingleDuty.Enabled = False
                                chkDoublePitchSingleDuty.Checked = False
                            End If
                        End With

                    Case 6 'Spline Set
                        ' Two independent Select blocks handle the external and internal members
                        ' of the spline set, each keyed on its own Standard. The two sides can
                        ' therefore end up in different states. For example, an external ANSI
                        ' spline with No_Class and an internal DIN spline with any other deviation
                        ' leaves the EXT boxes editable and the INT boxes read-only.
                        Select Case objSplineEXT.Standard
                            ' Both ANSI standards share one rule keyed on Tolerance_Class. JIS and
                            ' DIN below are keyed on different properties, so which property
                            ' decides depends on the standard that is set.
                            Case SplineInherit.InternationalStandard.ANSI_Diametral_B92_1_1996, SplineInherit.InternationalStandard.ANSI_Module_B92_2M_1980_R1989
                                Select Case objSplineEXT.Tolerance_Class
                                    ' No_Class is the only value that unlocks the nine EXT limit
                                    ' boxes. These are the major and minor diameter limits, the
                                    ' actual and effective space width limits, and the fillet
                                    ' radius.
                                    Case SplineExternal.enumTolerance_Class.No_Class
                                        txtSplineDiameterMajorMaximumEXT.IsReadOnly = False
                                        txtSplineDiameterMinorMaximumEXT.IsReadOnly = False
                                        txtSplineDiameterMajorMinimumEXT.IsReadOnly = False
                                        txtSplineDiameterMinorMinimumEXT.IsReadOnly = False
                                        txtSplineSpaceWidthActualMaximumEXT.IsReadOnly = False
                                        txtSplineSpaceWidthActualMinimumEXT.IsReadOnly = False
                                        txtSplineSpaceWidthEffectiveMaximumEXT.IsReadOnly = False
                                        txtSplineSpaceWidthEffectiveMinimumEXT.IsReadOnly = False
                                        txtFilletRadiusEXT.IsReadOnly = False
                                    ' Any real tolerance class locks the same nine boxes that
                                    ' No_Class unlocks, so the two branches always cover the same
                                    ' set of controls.
                                    Case Else
                                        txtSplineDiameterMajorMaximumEXT.IsReadOnly = True 'set the Spline Diameters to read only
                                        txtSplineDiameterMinorMaximumEXT.IsReadOnly = True
                                        txtSplineDiameterMajorMinimumEXT.IsReadOnly = True
                                        txtSplineDiameterMinorMinimumEXT.IsReadOnly = True
                                        txtSplineSpaceWidthActualMaximumEXT.IsReadOnly = True 'set the Spline space widths to read only
                                        txtSplineSpaceWidthActualMinimumEXT.IsReadOnly = True
                                        txtSplineSpaceWidthEffectiveMaximumEXT.IsReadOnly = True
                                        txtSplineSpaceWidthEffectiveMinimumEXT.IsReadOnly = True
                                        txtFilletRadiusEXT.IsReadOnly = True   'set the Fillet Radius to read only
                                End Select
                            Case SplineInherit.InternationalStandard.JIS_B_1603
                                ' JIS reads the separate Tolerance_Class_JIS property rather than
                                ' Tolerance_Class. Its enumeration has its own No_Class member,
                                ' and the unlock rule is the same.
                                Select Case objSplineEXT.Tolerance_Class_JIS
                                    Case SplineExternal.enumTolerance_ClassJIS.No_Class
                                        txtSplineDiameterMajorMaximumEXT.IsReadOnly = False
                                        txtSplineDiameterMinorMaximumEXT.IsReadOnly = False
                                        txtSplineDiameterMajorMinimumEXT.IsReadOnly = False
                                        txtSplineDiameterMinorMinimumEXT.IsReadOnly = False
                                        txtSplineSpaceWidthActualMaximumEXT.IsReadOnly = False
                                        txtSplineSpaceWidthActualMinimumEXT.IsReadOnly = False
                                        txtSplineSpaceWidthEffectiveMaximumEXT.IsReadOnly = False
                                        txtSplineSpaceWidthEffectiveMinimumEXT.IsReadOnly = False
                                        txtFilletRadiusEXT.IsReadOnly = False
                                    Case Else
                                        txtSplineDiameterMajorMaximumEXT.IsReadOnly = True 'set the Spline Diameters to read only
                                        txtSplineDiameterMinorMaximumEXT.IsReadOnly = True
                                        txtSplineDiameterMajorMinimumEXT.IsReadOnly = True
                                        txtSplineDiameterMinorMinimumEXT.IsReadOnly = True
                                        txtSplineSpaceWidthActualMaximumEXT.IsReadOnly = True 'set the Spline space widths to read only
                                        txtSplineSpaceWidthActualMinimumEXT.IsReadOnly = True
                                        txtSplineSpaceWidthEffectiveMaximumEXT.IsReadOnly = True
                                        txtSplineSpaceWidthEffectiveMinimumEXT.IsReadOnly = True
                                        txtFilletRadiusEXT.IsReadOnly = True   'set the Fillet Radius to read only
                                End Select
                            Case SplineInherit.InternationalStandard.DIN_5480, SplineInherit.InternationalStandard.DIN_5482
                                ' DIN reads Deviation, whose enumeration also has a No_Class
                                ' member. The same nine boxes follow the same rule as under ANSI
                                ' and JIS.
                                Select Case objSplineEXT.Deviation
                                    Case SplineExternal.enmTolerance_Position.No_Class
                                        txtSplineDiameterMajorMaximumEXT.IsReadOnly = False
                                        txtSplineDiameterMinorMaximumEXT.IsReadOnly = False
                                        txtSplineDiameterMajorMinimumEXT.IsReadOnly = False
                                        txtSplineDiameterMinorMinimumEXT.IsReadOnly = False
                                        txtSplineSpaceWidthActualMaximumEXT.IsReadOnly = False
                                        txtSplineSpaceWidthActualMinimumEXT.IsReadOnly = False
                                        txtSplineSpaceWidthEffectiveMaximumEXT.IsReadOnly = False
                                        txtSplineSpaceWidthEffectiveMinimumEXT.IsReadOnly = False
                                        txtFilletRadiusEXT.IsReadOnly = False
                                    Case Else
                                        txtSplineDiameterMajorMaximumEXT.IsReadOnly = True 'set the Spline Diameters to read only
                                        txtSplineDiameterMinorMaximumEXT.IsReadOnly = True
                                        txtSplineDiameterMajorMinimumEXT.IsReadOnly = True
                                        txtSplineDiameterMinorMinimumEXT.IsReadOnly = True
                                        txtSplineSpaceWidthActualMaximumEXT.IsReadOnly = True 'set the Spline space widths to read only
                                        txtSplineSpaceWidthActualMinimumEXT.IsReadOnly = True
                                        txtSplineSpaceWidthEffectiveMaximumEXT.IsReadOnly = True
                                        txtSplineSpaceWidthEffectiveMinimumEXT.IsReadOnly = True
                                        txtFilletRadiusEXT.IsReadOnly = True   'set the Fillet Radius to read only
                                End Select
                        End Select
                        ' This block mirrors the external one for objSplineINT and the INT boxes,
                        ' using the SplineInternal enumerations. If a Standard on either side
                        ' matches none of the listed cases, that side's boxes stay as they were.
                        Select Case objSplineINT.Standard
                            Case SplineInherit.InternationalStandard.ANSI_Diametral_B92_1_1996, SplineInherit.InternationalStandard.ANSI_Module_B92_2M_1980_R1989
                                Select Case objSplineINT.Tolerance_Class
                                    Case SplineInternal.enumTolerance_Class.No_Class
                                        txtSplineDiameterMajorMaximumINT.IsReadOnly = False
                                        txtSplineDiameterMinorMaximumINT.IsReadOnly = False
                                        txtSplineDiameterMajorMinimumINT.IsReadOnly = False
                                        txtSplineDiameterMinorMinimumINT.IsReadOnly = False
                                        txtSplineSpaceWidthActualMaximumINT.IsReadOnly = False
                                        txtSplineSpaceWidthActualMinimumINT.IsReadOnly = False
                                        txtSplineSpaceWidthEffectiveMaximumINT.IsReadOnly = False
                                        txtSplineSpaceWidthEffectiveMinimumINT.IsReadOnly = False
                                        txtFilletRadiusINT.IsReadOnly = False
                                    Case Else
                                        txtSplineDiameterMajorMaximumINT.IsReadOnly = True 'set the Spline Diameters to read only
                                        txtSplineDiameterMinorMaximumINT.IsReadOnly = True
                                        txtSplineDiameterMajorMinimumINT.IsReadOnly = True
                                        txtSplineDiameterMinorMinimumINT.IsReadOnly = True
                                        txtSplineSpaceWidthActualMaximumINT.IsReadOnly = True 'set the Spline space widths to read only
                                        txtSplineSpaceWidthActualMinimumINT.IsReadOnly = True
                                        txtSplineSpaceWidthEffectiveMaximumINT.IsReadOnly = True
                                        txtSplineSpaceWidthEffectiveMinimumINT.IsReadOnly = True
                                        txtFilletRadiusINT.IsReadOnly = True   'set the Fillet Radius to read only
                                End Select
                            Case SplineInherit.InternationalStandard.JIS_B_1603
                                Select Case objSplineINT.Tolerance_Class_JIS
                                    Case SplineInternal.enumTolerance_ClassJIS.No_Class
                                        txtSplineDiameterMajorMaximumINT.IsReadOnly = False
                                        txtSplineDiameterMinorMaximumINT.IsReadOnly = False
                                        txtSplineDiameterMajorMinimumINT.IsReadOnly = False
                                        txtSplineDiameterMinorMinimumINT.IsReadOnly = False
                                        txtSplineSpaceWidthActualMaximumINT.IsReadOnly = False
                                        txtSplineSpaceWidthActualMinimumINT.IsReadOnly = False
                                        txtSplineSpaceWidthEffectiveMaximumINT.IsReadOnly = False
                                        txtSplineSpaceWidthEffectiveMinimumINT.IsReadOnly = False
                                        txtFilletRadiusINT.IsReadOnly = False
                                    Case Else
                                        txtSplineDiameterMajorMaximumINT.IsReadOnly = True 'set the Spline Diameters to read only
                                        txtSplineDiameterMinorMaximumINT.IsReadOnly = True
                                        txtSplineDiameterMajorMinimumINT.IsReadOnly = True
                                        txtSplineDiameterMinorMinimumINT.IsReadOnly = True
                                        txtSplineSpaceWidthActualMaximumINT.IsReadOnly = True 'set the Spline space widths to read only
                                        txtSplineSpaceWidthActualMinimumINT.IsReadOnly = True
                                        txtSplineSpaceWidthEffectiveMaximumINT.IsReadOnly = True
                                        txtSplineSpaceWidthEffectiveMinimumINT.IsReadOnly = True
                                        txtFilletRadiusINT.IsReadOnly = True   'set the Fillet Radius to read only
                                End Select
                            Case SplineInherit.InternationalStandard.DIN_5480, SplineInherit.InternationalStandard.DIN_5482
                                Select Case objSplineINT.Deviation
                                    Case SplineInternal.enmTolerance_Position.No_Class
                                        txtSplineDiameterMajorMaximumINT.IsReadOnly = False
                                        txtSplineDiameterMinorMaximumINT.IsReadOnly = False
                                        txtSplineDiameterMajorMinimumINT.IsReadOnly = False
                                        txtSplineDiameterMinorMinimumINT.IsReadOnly = False
                                        txtSplineSpaceWidthActualMaximumINT.IsReadOnly = False
                                        txtSplineSpaceWidthActualMinimumINT.IsReadOnly = False
                                        txtSplineSpaceWidthEffectiveMaximumINT.IsReadOnly = False
                                        txtSplineSpaceWidthEffectiveMinimumINT.IsReadOnly = False
                                        txtFilletRadiusINT.IsReadOnly = False
                                    Case Else
                                        txtSplineDiameterMajorMaximumINT.IsReadOnly = True 'set the Spline Diameters to read only
                                        txtSplineDiameterMinorMaximumINT.IsReadOnly = True
                                        txtSplineDiameterMajorMinimumINT.IsReadOnly = True
                                        txtSplineDiameterMinorMinimumINT.IsReadOnly = True
                                        txtSplineSpaceWidthActualMaximumINT.IsReadOnly = True 'set the Spline space widths to read only
                                        txtSplineSpaceWidthActualMinimumINT.IsReadOnly = True
                                        txtSplineSpaceWidthEffectiveMaximumINT.IsReadOnly = True
                                        txtSplineSpaceWidthEffectiveMinimumINT.IsReadOnly = True
                                        txtFilletRadiusINT.IsReadOnly = True   'set the Fillet Radius to read only
                                End Select
                        End Select
                    Case 7 'Cycloidal Sets
                        ' The pin pitch diameter label uses wording from objOptions.Language only
                        ' for a parallel cycloidal set.
                        If objCycloidalSet.Type_of_Set = CycloidalSet.TypeOfSet.Cycloidal_Parallel Then
                            lblPitchDiameterofPins.Text = objOptions.Language.Pitch_Diameter_of_Pins
                        Else
                            ' Every other set type gets this literal English caption, which is not
                            ' taken from objOptions.Language. The label text therefore switches
                            ' between a language-table entry and a fixed string as the set type
                            ' changes.
                            lblPitchDiameterofPins.Text = "Pitch Diameter of Driver:"
                        End If

                End Select

                'Set form window title.
                .Text = strTitle

            End With
        Catch ex As Exception
        End Try

        ' This call sits after End Try, so the repaint happens even when setting the controls
        ' threw. The early Nothing guard ensures frmGearTrax exists when this line is reached.
        frmGearTrax.picScreen.Refresh()

    End Sub

End Module
