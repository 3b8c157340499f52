''' <summary>
''' The controls CreateControls builds once and other code reads by name. Each is created here, so a
''' rebuild refills the same objects; the builders add them to their screen's collection.
''' </summary>
Partial Module CreateControls

    ' Side buttons: the panel tabs along the right edge of each gear family screen.
    Public btnBalanceSpur As New SideButtonKC
    Public btnCADBeltPulley As New SideButtonKC
    ''' <summary>
    ''' CreateControlsGearBelt adds this button to colControlsGearBelt on each build, after the
    ''' collection is cleared, and places it at Left = Form1.Width - 18, Top 24, 14 wide and 70
    ''' tall. Its Left is computed only at build time, so the button does not move if Form1 is
    ''' resized later unless the belt screen is rebuilt.
    ''' </summary>
    Public btnCADGearBelt As New SideButtonKC
    Public btnCADWormGearSet As New SideButtonKC
    Public btnCADbevel As New SideButtonKC
    Public btnCADcycloidal As New SideButtonKC
    Public btnCADelliptical As New SideButtonKC
    Public btnCADspline As New SideButtonKC
    Public btnCADsprocket As New SideButtonKC
    Public btnCADspur As New SideButtonKC
    Public btnChartSpline As New SideButtonKC
    Public btnHubBeltPulley As New SideButtonKC
    Public btnHubBevel As New SideButtonKC
    ''' <summary>
    ''' CreateControlsGearBelt stacks this button directly under the CAD button by adding the
    ''' 70-pixel button height to the running Top, so it sits at 24 + 70 = 94. It gets the
    ''' UniqueName GearBeltHub.
    ''' </summary>
    Public btnHubGearBelt As New SideButtonKC
    Public btnHubSprocket As New SideButtonKC
    Public btnHubSpur As New SideButtonKC
    Public btnHubWormGearSet As New SideButtonKC
    Public btnInspectBevel As New SideButtonKC
    Public btnInspectSpline As New SideButtonKC
    Public btnInspectSpur As New SideButtonKC
    Public btnInspectWormGearSet As New SideButtonKC
    Public btnOptionsSpline As New SideButtonKC
    Public btnOptionsSpur As New SideButtonKC
    Public btnPlanetSpur As New SideButtonKC
    Public btnSizingSpur As New SideButtonKC

    ' Image buttons: create in CAD and refresh.
    Public btnBeltPulleyCreateInCAD As New ButtonImgKC
    ''' <summary>
    ''' Like the side buttons, each image button is one object for the whole run. A builder sets its
    ''' images, size, position and UniqueName again, and any other state already on the object
    ''' carries over into the rebuilt screen.
    ''' </summary>
    Public btnBevelCreateInCAD As New ButtonImgKC
    Public btnCycloidalCreateInCAD As New ButtonImgKC
    Public btnEllipticalCreateInCAD As New ButtonImgKC
    ''' <summary>
    ''' CreateControlsGearBeltCAD adds this button to colGearBeltExpCAD. It takes Form1.ImageList1
    ''' image 0 as its normal image and image 6 as its disabled image, is sized 37 by 27 and is
    ''' placed 100 pixels right of intFormWidthStandard(1). Its UniqueName is the same text as this
    ''' field's name.
    ''' </summary>
    Public btnGearBeltCreateInCAD As New ButtonImgKC
    Public btnSplineCreateInCAD As New ButtonImgKC
    Public btnSprocketCreateInCAD As New ButtonImgKC
    Public btnSpurCreateInCAD As New ButtonImgKC
    Public btnSpurSizingRefresh As New ButtonImgKC
    Public btnWormGearSetCreateInCAD As New ButtonImgKC

    ' Window buttons of the form frame and the graphics screen.
    Public btnExit As New ExitButton

    Public btnMin As New MinButton
    Public btnMinGraphicsScreen As New MinButton

    Public btnMaxGraphicsScreen As New MaxButton

    Public btnNotesButton As New NotesButtonKC

    Public btnOptions As New OptionsButton

    Public btnRedo As New RedoButton

    Public btnUndo As New UndoButton

    Public btnSideRetractor As New SideRetactor

    Public btnTether As New TetherButtonKC

    ' Drop-down boxes bound to options and components.
    Public cboBevelCreate As New ComboBoxKC
    Public cboCADVersion As New ComboBoxKC
    Public cboClassEXT As New ComboBoxKC
    Public cboClassINT As New ComboBoxKC
    Public cboCycloidalCreateInCAD As New ComboBoxKC
    Public cboDecimalPlaces As New ComboBoxKC
    Public cboDefaultUnits As New ComboBoxKC
    Public cboEllipticalCreateInCAD As New ComboBoxKC
    Public cboFitClassEXT As New ComboBoxKC
    Public cboFitClassINT As New ComboBoxKC
    Public cboGearTraxTabs As New ComboBoxKC
    Public cboImageQuality As New ComboBoxKC
    Public cboInvolutePrecision As New ComboBoxKC
    Public cboLanguages As New ComboBoxKC
    Public cboLineWeight As New ComboBoxKC
    Public cboMajorDiameterEXT As New ComboBoxKC
    Public cboMajorDiameterINT As New ComboBoxKC
    Public cboMinorDiameterEXT As New ComboBoxKC
    Public cboMinorDiameterINT As New ComboBoxKC
    Public cboSplineCreateInCAD As New ComboBoxKC
    Public cboSplineToothThickness As New ComboBoxKC
    Public cboSprocketCreate As New ComboBoxKC
    Public cboSpurCreate As New ComboBoxKC
    Public cboSpurGearMode As New ComboBoxKC
    Public cboToothCreation As New ComboBoxKC
    Public cboWormGearSetCreateInCAD As New ComboBoxKC
    ''' <summary>
    ''' Its declared type is ComboBoxKC, so code that uses it gets ComboBoxKC members such as Items.
    ''' </summary>
    Public txtSplineSpaceWidth As New ComboBoxKC

    ' Check boxes.
    Public chkDoublePitchSingleDuty As New CheckBoxKC
    Public chkEnableLabelEdit As New CheckBoxKC
    Public chkForHelicalGear As New CheckBoxKC
    Public chkLegacyGearTrax As New CheckBoxKC
    Public chkShowLineofAction As New CheckBoxKC
    Public chkShowOverUnderPins As New CheckBoxKC
    Public chkSpurJoinedParts As New CheckBoxKC

    ' Labels whose text is set after creation.
    Public lblAee As New LabelKC
    Public lblAei As New LabelKC
    Public lblAeiE As New LabelKC
    Public lblAse As New LabelKC
    Public lblAseE As New LabelKC
    Public lblAsi As New LabelKC
    Public lblFormTitle As New LabelKC
    Public lblFormTitleGraphicsScreen As New LabelKC
    Public lblHubFit As New LabelKC
    Public lblPitchDiameterofPins As New LabelKC
    Public lblShaftFit As New LabelKC
    Public lblSplineFitClass As New LabelKC
    Public lblSplineToleranceClass As New LabelKC
    Public lblSpurGear1 As New LabelKC
    Public lblSpurGear2 As New LabelKC
    Public lblSpurGear3 As New LabelKC
    Public lblSpurGear4 As New LabelKC

    ' Tab strips of the expansion panels.
    Public myBeltPulleyTabCAD As New TabsKC
    ''' <summary>
    ''' Each TabsKC keeps its own colTabs list across rebuilds. A builder that clears colTabs before
    ''' adding tabs, as the belt CAD builder does, keeps the tab count the same however many times
    ''' the screen is built.
    ''' </summary>
    Public myBevelTabCAD As New TabsKC
    Public myCycloidalTabCAD As New TabsKC
    Public myEllipticalTabCAD As New TabsKC
    ''' <summary>
    ''' The belt CAD and Annotate panels share this one strip object. CreateControlsGearBeltCAD
    ''' clears it and refills it with the Create and Annotate tabs, then sets its size and position.
    ''' CreateControlsGearBeltAnnotate only adds it to its own collection, so it relies on
    ''' CreateControlsGearBelt calling the CAD builder first.
    ''' </summary>
    Public myGearBeltTabCAD As New TabsKC
    Public mySplineTabCAD As New TabsKC
    Public mySprocketsTabCAD As New TabsKC
    Public mySpurSizingTab As New TabsKC
    Public mySpurTabCAD As New TabsKC
    Public myWGSTabCAD As New TabsKC

    ' The graphics screen tool strip.
    Public myToolBars As New ToolBarsKC

    ' Whole-number boxes of the planetary panel.
    Public nudNumberofPlanets As New NumericUpDownBoxKC
    Public nudPlanet1 As New NumericUpDownBoxKC
    Public nudPlanet2 As New NumericUpDownBoxKC
    Public nudRing As New NumericUpDownBoxKC
    Public nudRingPlus As New NumericUpDownBoxKC
    Public nudSun As New NumericUpDownBoxKC

    ' Auto Adjust buttons of the planetary panel.
    Public radPlanet1 As New RadioButtonKC
    Public radPlanet2 As New RadioButtonKC
    Public radRing As New RadioButtonKC
    Public radSun As New RadioButtonKC

    ' Sliders.
    Public slrColorGradient As New SliderKC
    Public slrSpurBalance As New SliderKC

    ' Value boxes read or set by name elsewhere.
    Public txtAee As New TextBoxKC
    Public txtAei As New TextBoxKC
    Public txtAeiE As New TextBoxKC
    Public txtAse As New TextBoxKC
    Public txtAseE As New TextBoxKC
    Public txtAsi As New TextBoxKC
    Public txtAssemblyTemplateFile As New TextBoxKC
    Public txtBevelAddendumg As New TextBoxKC
    Public txtBevelAddendump As New TextBoxKC
    Public txtBevelDedendumg As New TextBoxKC
    Public txtBevelDedendump As New TextBoxKC
    Public txtBevelFaceAngleg As New TextBoxKC
    Public txtBevelFaceAnglep As New TextBoxKC
    Public txtBevelKeyseatDepthg As New TextBoxKC
    Public txtBevelKeyseatDepthp As New TextBoxKC
    Public txtBevelKeyseatWidthg As New TextBoxKC
    Public txtBevelKeyseatWidthp As New TextBoxKC
    Public txtBevelPitchAngleg As New TextBoxKC
    Public txtBevelPitchAnglep As New TextBoxKC
    Public txtFilletRadiusEXT As New TextBoxKC
    Public txtFilletRadiusINT As New TextBoxKC
    Public txtNormalSpaceWidthMaxg As New TextBoxKC
    Public txtNormalSpaceWidthMaxp As New TextBoxKC
    Public txtNormalSpaceWidthg As New TextBoxKC
    Public txtNormalSpaceWidthp As New TextBoxKC
    Public txtPartTemplateFile As New TextBoxKC
    Public txtPlanetPositions As New TextBoxKC
    Public txtSplineDiameterMajorMaximumEXT As New TextBoxKC
    Public txtSplineDiameterMajorMaximumINT As New TextBoxKC
    Public txtSplineDiameterMajorMinimumEXT As New TextBoxKC
    Public txtSplineDiameterMajorMinimumINT As New TextBoxKC
    Public txtSplineDiameterMinorMaximumEXT As New TextBoxKC
    Public txtSplineDiameterMinorMaximumINT As New TextBoxKC
    Public txtSplineDiameterMinorMinimumEXT As New TextBoxKC
    Public txtSplineDiameterMinorMinimumINT As New TextBoxKC
    Public txtSplineSpaceWidthActualMaximumEXT As New TextBoxKC
    Public txtSplineSpaceWidthActualMaximumINT As New TextBoxKC
    Public txtSplineSpaceWidthActualMinimumEXT As New TextBoxKC
    Public txtSplineSpaceWidthActualMinimumINT As New TextBoxKC
    Public txtSplineSpaceWidthEffectiveMaximumEXT As New TextBoxKC
    Public txtSplineSpaceWidthEffectiveMaximumINT As New TextBoxKC
    Public txtSplineSpaceWidthEffectiveMinimumEXT As New TextBoxKC
    Public txtSplineSpaceWidthEffectiveMinimumINT As New TextBoxKC
    Public txtSprocketKeyseatDepth As New TextBoxKC
    Public txtSprocketKeyseatWidth As New TextBoxKC
    Public txtSpurAddendumg As New TextBoxKC
    Public txtSpurAddendump As New TextBoxKC
    Public txtSpurDedendumg As New TextBoxKC
    Public txtSpurDedendump As New TextBoxKC
    Public txtSpurFilletRadiusg As New TextBoxKC
    Public txtSpurFilletRadiusp As New TextBoxKC
    Public txtSpurMajorDiameterg As New TextBoxKC
    Public txtSpurMajorDiameterp As New TextBoxKC
    Public txtSpurMinorDiameterg As New TextBoxKC
    Public txtSpurMinorDiameterp As New TextBoxKC
    Public txtSpurNormalMing As New TextBoxKC
    Public txtSpurNormalMinp As New TextBoxKC
    Public txtSpurNormalg As New TextBoxKC
    Public txtSpurNormalp As New TextBoxKC
    Public txtSpurPressureAngle As New TextBoxKC
    Public txtSpurPressureAngleNormal As New TextBoxKC
    Public txtSpurToothThicknessg As New TextBoxKC
    Public txtSpurToothThicknessp As New TextBoxKC
    Public txtSpurTransverseg As New TextBoxKC
    Public txtSpurTransversep As New TextBoxKC
    Public txtTransverseSpaceWidthg As New TextBoxKC
    Public txtTransverseSpaceWidthp As New TextBoxKC
    Public txtWGSCoefAdd As New TextBoxKC
    Public txtWGSCoefClear As New TextBoxKC
    Public txtWGSCoefFillet As New TextBoxKC
    Public txtWGSKeyseatDepthg As New TextBoxKC
    Public txtWGSKeyseatDepthp As New TextBoxKC
    Public txtWGSKeyseatWidthg As New TextBoxKC
    Public txtWGSKeyseatWidthp As New TextBoxKC
    Public txtWGSPressureAngle As New TextBoxKC
    Public txtWGSPressureAngleNormal As New TextBoxKC

    ' Window frames.
    Public FormFrameMS As New FormFrameKC
    Public FormFrameGraphicsScreen As New FormFrameKC
    Public FormFrameGraphicsScreenTopless As New FormFrameKC

End Module

''' <summary>The controls other files reach as Module1.Name.</summary>
Partial Module Module1

    Public txtBeltPulleyKeyseatDepth As New TextBoxKC
    Public txtBeltPulleyKeyseatWidth As New TextBoxKC
    Public txtGearBeltKeyseatDepth As New TextBoxKC
    Public txtGearBeltKeyseatWidth As New TextBoxKC
    Public txtSpurKeyseatDepthg As New TextBoxKC
    Public txtSpurKeyseatDepthp As New TextBoxKC
    Public txtSpurKeyseatWidthg As New TextBoxKC
    Public txtSpurKeyseatWidthp As New TextBoxKC
    ''' <summary>
    ''' The belt screen does not use this box. CreateControlsGearBelt makes its own
    ''' NumericUpDownBoxKC for Number_of_Teeth, starting at 20, so changing this field does not
    ''' change the belt tooth count control.
    ''' </summary>
    Public nudNumberofTeeth As New NumericUpDownBoxKC

End Module
