' Declares the controls and private working fields of a tabbed Windows Forms dialog: a TabControl
' with four pages, where each page sets read-only style TextBoxes beside editable counterparts
' whose names end in Revised. The controls share one form instance, and the private fields at the
' end hold a SolidWorks application reference, a document reference, an AssyPosition value and two
' Boolean flags, which every method of the form can read and replace. Every field starts as
' Nothing, or False for the Booleans, until it is assigned, so any member access before the
' controls are created throws a NullReferenceException. Because the controls are declared
' WithEvents, methods marked with Handles clauses on them are wired up automatically whenever a
' field is assigned.
Imports Microsoft.VisualBasic.FileIO
Imports System.Media

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCadEditModelsGTX
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Friend WithEvents tabEdit As System.Windows.Forms.TabControl
    ''' <summary>
    ''' Spur page controls: most quantities come as a pair whose names differ only by the Revised
    ''' suffix, e.g. txtSpurFaceWidth with txtSpurFaceWidthRevised, and the revised member may be a
    ''' TextBox, ComboBox or NumericUpDown depending on the kind of value.
    ''' </summary>
    Friend WithEvents tabSpur As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A GroupBox is the parent of the controls placed in it, so setting its Enabled or Visible to
    ''' False also disables or hides every child control.
    ''' </summary>
    Friend WithEvents boxFeaturestoEdit As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' DPn and ModuleNormal are held as separate, independent TextBoxes, so the controls themselves
    ''' do not tie one value to the other.
    ''' </summary>
    Friend WithEvents txtSpurDPnRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSpurDPn As System.Windows.Forms.TextBox
    Friend WithEvents txtSpurModuleNormalRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSpurModuleNormal As System.Windows.Forms.TextBox
    Friend WithEvents txtSpurHelicalAngleRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSpurHelicalAngle As System.Windows.Forms.TextBox
    Friend WithEvents txtSpurAddModCoefRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSpurAddModCoef As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The current tooth count is plain text, while its partner nudSpurNumberofTeethRevised is a
    ''' NumericUpDown, so reading this one needs string parsing (e.g. "24" to 24), whereas the
    ''' revised one gives a Decimal through Value.
    ''' </summary>
    Friend WithEvents txtSpurNumberofTeeth As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The revised hand is picked from a ComboBox, while the current hand in txtSpurHandofHelix is
    ''' free text, so a comparison has to set the combo's Text or SelectedItem against the TextBox
    ''' Text.
    ''' </summary>
    Friend WithEvents cboSpurHandofHelixRevised As System.Windows.Forms.ComboBox
    Friend WithEvents txtSpurFaceWidthRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSpurFaceWidth As System.Windows.Forms.TextBox
    Friend WithEvents cboSpurStandardRevised As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' NumericUpDown clamps Value to the range Minimum..Maximum, which is 0 to 100 unless those
    ''' properties are set otherwise, so a revised tooth count can never fall outside that range.
    ''' Value is Decimal and needs CInt before it is used as a count.
    ''' </summary>
    Friend WithEvents nudSpurNumberofTeethRevised As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtSpurBacklashRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSpurBacklash As System.Windows.Forms.TextBox
    Friend WithEvents txtSpurStandard As System.Windows.Forms.TextBox
    Friend WithEvents txtSpurHandofHelix As System.Windows.Forms.TextBox
    Friend WithEvents lblRevisedValue As System.Windows.Forms.Label
    Friend WithEvents lblCurrentValue As System.Windows.Forms.Label
    Friend WithEvents lblActiveConfiguration As System.Windows.Forms.Label
    ''' <summary>
    ''' Each tab page has its own ActivePart TextBox (spur, bevel, external and internal spline), so
    ''' the four are separate controls that do not share their text.
    ''' </summary>
    Friend WithEvents txtSpurActivePart As System.Windows.Forms.TextBox
    Friend WithEvents btnSpurLink As System.Windows.Forms.Button
    ''' <summary>
    ''' Because this field is WithEvents, a method declared with Handles btnUpdateAll.Click runs on
    ''' each click. Assigning a new Button to this field moves the handler to the new instance and
    ''' detaches it from the old one.
    ''' </summary>
    Friend WithEvents btnUpdateAll As System.Windows.Forms.Button
    ''' <summary>
    ''' A single ToolTip component can hold text for any number of controls through SetToolTip, so
    ''' one instance serves the whole form.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtSpurAddModRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSpurAddMod As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblSpurHandofHelix As System.Windows.Forms.Label
    Friend WithEvents lblSpurHelicalAngle As System.Windows.Forms.Label
    Friend WithEvents lblSpurFaceWidth As System.Windows.Forms.Label
    Friend WithEvents lblSpurBacklash As System.Windows.Forms.Label
    Friend WithEvents lblSpurAddMod As System.Windows.Forms.Label
    Friend WithEvents lblSpurAddModCoef As System.Windows.Forms.Label
    Friend WithEvents lblSpurNumberofTeeth As System.Windows.Forms.Label
    Friend WithEvents lblSpurModuleNormal As System.Windows.Forms.Label
    Friend WithEvents lblSpurDPn As System.Windows.Forms.Label
    Friend WithEvents lblStandard As System.Windows.Forms.Label
    ''' <summary>
    ''' Together with tabSpur, these make four TabPages. tabEdit.SelectedTab or SelectedIndex shows
    ''' which one is currently visible.
    ''' </summary>
    Friend WithEvents tabBevel As System.Windows.Forms.TabPage
    Friend WithEvents tabSplineEXT As System.Windows.Forms.TabPage
    Friend WithEvents tabSplineINT As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblEXTFitClass_Deviation As System.Windows.Forms.Label
    Friend WithEvents lblEXTTolClass_TolGrade As System.Windows.Forms.Label
    Friend WithEvents cboSplineEXTRootAndFitRevised As System.Windows.Forms.ComboBox
    Friend WithEvents txtSplineEXTRootAndFit As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSplineEXTToothThicknessRevised As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtSplineEXTPressureAngleRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineEXTPressureAngle As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite the cbo prefix, this is a TextBox, the same type as its internal spline twin
    ''' txtSplineINTTolFitOrDeviation. Only its Revised partner is a ComboBox, so it has no Items,
    ''' SelectedIndex or SelectedItem and must be read through Text.
    ''' </summary>
    Friend WithEvents cboSplineEXTTolFitOrDeviation As System.Windows.Forms.TextBox
    Friend WithEvents cboSplineEXTStandardRevised As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A NumericUpDown like the spur version: the revised external spline tooth count is clamped to
    ''' Minimum..Maximum and comes back as a Decimal.
    ''' </summary>
    Friend WithEvents nudSplineEXTNumberofTeethRevised As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' Also a TextBox despite the cbo prefix, matching txtSplineINTTolClassOrGrade. Its revised
    ''' value comes from cboSplineEXTTolClassOrGradeRevised.
    ''' </summary>
    Friend WithEvents cboSplineEXTTolClassOrGrade As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineEXTStandard As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineEXTToothThickness As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineEXTModuleRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineEXTModule As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineEXTLengthRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineEXTLength As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineEXTNumberofTeeth As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineEXTDiametralPitchRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineEXTDiametralPitch As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtSplineEXTActivePart As System.Windows.Forms.TextBox
    Friend WithEvents cboSplineEXTTolClassOrGradeRevised As System.Windows.Forms.ComboBox
    Friend WithEvents cboSplineEXTTolFitOrDeviationRevised As System.Windows.Forms.ComboBox
    Friend WithEvents cboSplineEXTManufacturingMethodDINRevised As System.Windows.Forms.ComboBox
    Friend WithEvents txtSplineEXTManufacturingMethodDIN As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' The internal spline controls follow the external set pair for pair, with two differences:
    ''' the internal page adds a BlankDiameter pair, and its effective and actual limits are
    ''' SpaceWidth fields where the external page has ToothThickness fields.
    ''' </summary>
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cboSplineINTManufacturingMethodDINRevised As System.Windows.Forms.ComboBox
    Friend WithEvents txtSplineINTManufacturingMethodDIN As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cboSplineINTTolClassOrGradeRevised As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblINTFitClass_Deviation As System.Windows.Forms.Label
    Friend WithEvents lblINTTolClass_TolGrade As System.Windows.Forms.Label
    Friend WithEvents cboSplineINTRootAndFitRevised As System.Windows.Forms.ComboBox
    Friend WithEvents txtSplineINTRootAndFit As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtSplineINTToothThicknessRevised As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtSplineINTPressureAngleRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTPressureAngle As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtSplineINTTolFitOrDeviation As System.Windows.Forms.TextBox
    Friend WithEvents cboSplineINTStandardRevised As System.Windows.Forms.ComboBox
    Friend WithEvents nudSplineINTNumberofTeethRevised As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtSplineINTTolClassOrGrade As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTStandard As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTToothThickness As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTModuleRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTModule As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTLengthRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTLength As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTNumberofTeeth As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTDiametralPitchRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTDiametralPitch As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtSplineINTActivePart As System.Windows.Forms.TextBox
    Friend WithEvents cboSplineINTTolFitOrDeviationRevised As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' This BlankDiameter pair exists only for the internal spline, and no external spline field
    ''' matches it.
    ''' </summary>
    Friend WithEvents txtSplineINTBlankDiameterRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTBlankDiameter As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Bevel page group. Type, hand of spiral, AGMA class and manufacturing method are revised
    ''' through ComboBoxes, the two tooth counts through NumericUpDowns, and the rest through
    ''' TextBoxes.
    ''' </summary>
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txtBevelSpiralAngleRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtBevelSpiralAngle As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txtBevelSumOfPitchAnglesRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtBevelSumOfPitchAngles As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtBevelCrowntoBackRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtBevelCrowntoBack As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is one of two bevel tooth counts, the other being nudBevelTeethMeRevised. Each
    ''' NumericUpDown is bounded on its own, so nothing in the controls keeps the two counts
    ''' consistent with each other.
    ''' </summary>
    Friend WithEvents nudBevelTeethMateRevised As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtBevelTeethMate As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtBevelBacklashRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtBevelBacklash As System.Windows.Forms.TextBox
    Friend WithEvents cboBevelHandofSpiralRevised As System.Windows.Forms.ComboBox
    Friend WithEvents txtBevelHandofSpiral As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cboBevelAGMAClassRevised As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents cboBevelManufacturingMethodRevised As System.Windows.Forms.ComboBox
    Friend WithEvents txtBevelManufacturingMethod As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtBevelToothThicknessRevised As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtBevelPressureAngleRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtBevelPressureAngle As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtBevelAGMAClass As System.Windows.Forms.TextBox
    Friend WithEvents cboBevelTypeRevised As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' This is the second revised bevel tooth count, clamped to its own Minimum..Maximum. Its
    ''' current value sits in the TextBox txtBevelTeethMe.
    ''' </summary>
    Friend WithEvents nudBevelTeethMeRevised As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtBevelType As System.Windows.Forms.TextBox
    Friend WithEvents txtBevelToothThickness As System.Windows.Forms.TextBox
    Friend WithEvents txtBevelModuleRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtBevelModule As System.Windows.Forms.TextBox
    Friend WithEvents txtBevelFaceWidthRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtBevelFaceWidth As System.Windows.Forms.TextBox
    Friend WithEvents txtBevelTeethMe As System.Windows.Forms.TextBox
    Friend WithEvents txtBevelDiametralPitchRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtBevelDiametralPitch As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txtBevelActivePart As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label44 As System.Windows.Forms.Label
    ''' <summary>
    ''' KFactor and PitchAngle are further bevel pairs of plain TextBoxes, so any numeric check on
    ''' them must be done by the code that reads Text.
    ''' </summary>
    Friend WithEvents txtBevelKFactorRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtBevelKFactor As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents txtBevelPitchAngleRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtBevelPitchAngle As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    ''' <summary>
    ''' These spur crowning and blank OD pairs are declared after the bevel fields. The order of
    ''' field declarations has no effect on layout or tab order, which come from each control's
    ''' parent, Location and TabIndex.
    ''' </summary>
    Friend WithEvents cboSpurCrowningTypeRevised As System.Windows.Forms.ComboBox
    Friend WithEvents txtSpurCrowningType As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txtSpurCrowningDropRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSpurCrowningDrop As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtSpurBlankODRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSpurBlankOD As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The four spur update checkboxes have no Revised partners. Each Checked is an independent
    ''' Boolean, and CheckState only reports Indeterminate if ThreeState is turned on.
    ''' </summary>
    Friend WithEvents chkSpurUpdateToothExtrusion As System.Windows.Forms.CheckBox
    Friend WithEvents chkSpurUpdateBase As System.Windows.Forms.CheckBox
    Friend WithEvents chkSpurUpdateToothSketch As System.Windows.Forms.CheckBox
    Friend WithEvents chkSpurUpdateToothPattern As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' GroupBox4 is another container whose Enabled and Visible settings apply to all of its
    ''' children.
    ''' </summary>
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    ''' <summary>
    ''' Minimum and maximum limits are separate TextBoxes, and the controls do not require minimum ≤
    ''' maximum; for example, 20.1 and 20.0 can both be typed in.
    ''' </summary>
    Friend WithEvents txtSplineINTDiameterMinorMinimumRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTDiameterMinorMinimum As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents txtSplineINTDiameterMinorMaximumRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTDiameterMinorMaximum As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txtSplineINTDiameterMajorMinimumRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTDiameterMajorMinimum As System.Windows.Forms.TextBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents txtSplineINTDiameterMajorMaximumRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTDiameterMajorMaximum As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    ''' <summary>
    ''' The internal spline space width is split into effective and actual limits, each with a
    ''' minimum and a maximum, which gives four current boxes and four revised boxes.
    ''' </summary>
    Friend WithEvents txtSplineINTSpaceWidthEffectiveMaximumRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTSpaceWidthEffectiveMaximum As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents txtSplineINTSpaceWidthEffectiveMinimumRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTSpaceWidthEffectiveMinimum As System.Windows.Forms.TextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txtSplineINTSpaceWidthActualMaximumRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTSpaceWidthActualMaximum As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents txtSplineINTSpaceWidthActualMinimumRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineINTSpaceWidthActualMinimum As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    ''' <summary>
    ''' The external spline diameter limits mirror the internal set, as Major and Minor diameters,
    ''' each with a minimum and a maximum, current and revised.
    ''' </summary>
    Friend WithEvents txtSplineEXTDiameterMinorMinimumRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineEXTDiameterMinorMinimum As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents txtSplineEXTDiameterMinorMaximumRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineEXTDiameterMinorMaximum As System.Windows.Forms.TextBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents txtSplineEXTDiameterMajorMinimumRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineEXTDiameterMajorMinimum As System.Windows.Forms.TextBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents txtSplineEXTDiameterMajorMaximumRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineEXTDiameterMajorMaximum As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    ''' <summary>
    ''' The external counterpart of the internal space width limits uses tooth thickness, again as
    ''' effective and actual minimum and maximum pairs.
    ''' </summary>
    Friend WithEvents txtSplineEXTToothThicknessEffectiveMaximumRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineEXTToothThicknessEffectiveMaximum As System.Windows.Forms.TextBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents txtSplineEXTToothThicknessEffectiveMinimumRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineEXTToothThicknessEffectiveMinimum As System.Windows.Forms.TextBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents txtSplineEXTToothThicknessActualMaximumRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineEXTToothThicknessActualMaximum As System.Windows.Forms.TextBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents txtSplineEXTToothThicknessActualMinimumRevised As System.Windows.Forms.TextBox
    Friend WithEvents txtSplineEXTToothThicknessActualMinimum As System.Windows.Forms.TextBox

#Region "Variables"

    ''' <summary>
    ''' A private, per-instance field, so only this form's own methods read or replace it, and each
    ''' open instance of the form keeps its own value.
    ''' </summary>
    Private myAPHold As AssyPosition
    ''' <summary>
    ''' Both flags start as False for each new form instance, and this is their state until
    ''' something sets them.
    ''' </summary>
    Private blnSpurPinionActive As Boolean
    Private blnBevelPinionActive As Boolean

    ''' <summary>
    ''' Declared As Object, so member calls on it are late bound and resolved at run time, which
    ''' means a misspelled member or a wrong argument fails with an exception only when that line
    ''' runs.
    ''' </summary>
    Private objCadDOC As Object
    ''' <summary>
    ''' The SolidWorks application interface, reached through COM interop. While this field holds
    ''' the reference, the runtime callable wrapper stays alive for as long as the form instance
    ''' does.
    ''' </summary>
    Private objCAD As SldWorks.SldWorks
    ''' <summary>
    ''' Typed as the SolidWorks ModelDoc2 interface, so unlike objCadDOC its member calls are
    ''' checked at compile time.
    ''' </summary>
    Private objCadPart As SldWorks.ModelDoc2

#End Region
End Class
