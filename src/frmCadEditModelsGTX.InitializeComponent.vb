Partial Class frmCadEditModelsGTX
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCadEditModelsGTX))
        Me.tabEdit = New System.Windows.Forms.TabControl()
        Me.tabSpur = New System.Windows.Forms.TabPage()
        Me.boxFeaturestoEdit = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkSpurUpdateBase = New System.Windows.Forms.CheckBox()
        Me.chkSpurUpdateToothPattern = New System.Windows.Forms.CheckBox()
        Me.chkSpurUpdateToothSketch = New System.Windows.Forms.CheckBox()
        Me.chkSpurUpdateToothExtrusion = New System.Windows.Forms.CheckBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtSpurBlankODRevised = New System.Windows.Forms.TextBox()
        Me.txtSpurBlankOD = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtSpurCrowningDropRevised = New System.Windows.Forms.TextBox()
        Me.txtSpurCrowningDrop = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.cboSpurCrowningTypeRevised = New System.Windows.Forms.ComboBox()
        Me.txtSpurCrowningType = New System.Windows.Forms.TextBox()
        Me.lblSpurHandofHelix = New System.Windows.Forms.Label()
        Me.lblSpurHelicalAngle = New System.Windows.Forms.Label()
        Me.lblSpurFaceWidth = New System.Windows.Forms.Label()
        Me.lblSpurBacklash = New System.Windows.Forms.Label()
        Me.lblSpurAddMod = New System.Windows.Forms.Label()
        Me.lblSpurAddModCoef = New System.Windows.Forms.Label()
        Me.lblSpurNumberofTeeth = New System.Windows.Forms.Label()
        Me.lblSpurModuleNormal = New System.Windows.Forms.Label()
        Me.lblSpurDPn = New System.Windows.Forms.Label()
        Me.lblStandard = New System.Windows.Forms.Label()
        Me.txtSpurAddModRevised = New System.Windows.Forms.TextBox()
        Me.txtSpurAddMod = New System.Windows.Forms.TextBox()
        Me.lblRevisedValue = New System.Windows.Forms.Label()
        Me.lblCurrentValue = New System.Windows.Forms.Label()
        Me.cboSpurHandofHelixRevised = New System.Windows.Forms.ComboBox()
        Me.txtSpurFaceWidthRevised = New System.Windows.Forms.TextBox()
        Me.txtSpurFaceWidth = New System.Windows.Forms.TextBox()
        Me.cboSpurStandardRevised = New System.Windows.Forms.ComboBox()
        Me.nudSpurNumberofTeethRevised = New System.Windows.Forms.NumericUpDown()
        Me.txtSpurBacklashRevised = New System.Windows.Forms.TextBox()
        Me.txtSpurBacklash = New System.Windows.Forms.TextBox()
        Me.txtSpurStandard = New System.Windows.Forms.TextBox()
        Me.txtSpurHandofHelix = New System.Windows.Forms.TextBox()
        Me.txtSpurModuleNormalRevised = New System.Windows.Forms.TextBox()
        Me.txtSpurModuleNormal = New System.Windows.Forms.TextBox()
        Me.txtSpurHelicalAngleRevised = New System.Windows.Forms.TextBox()
        Me.txtSpurHelicalAngle = New System.Windows.Forms.TextBox()
        Me.txtSpurAddModCoefRevised = New System.Windows.Forms.TextBox()
        Me.txtSpurAddModCoef = New System.Windows.Forms.TextBox()
        Me.txtSpurNumberofTeeth = New System.Windows.Forms.TextBox()
        Me.txtSpurDPnRevised = New System.Windows.Forms.TextBox()
        Me.txtSpurDPn = New System.Windows.Forms.TextBox()
        Me.lblActiveConfiguration = New System.Windows.Forms.Label()
        Me.txtSpurActivePart = New System.Windows.Forms.TextBox()
        Me.tabBevel = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtBevelPitchAngleRevised = New System.Windows.Forms.TextBox()
        Me.txtBevelPitchAngle = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtBevelKFactorRevised = New System.Windows.Forms.TextBox()
        Me.txtBevelKFactor = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtBevelSpiralAngleRevised = New System.Windows.Forms.TextBox()
        Me.txtBevelSpiralAngle = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtBevelSumOfPitchAnglesRevised = New System.Windows.Forms.TextBox()
        Me.txtBevelSumOfPitchAngles = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtBevelCrowntoBackRevised = New System.Windows.Forms.TextBox()
        Me.txtBevelCrowntoBack = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.nudBevelTeethMateRevised = New System.Windows.Forms.NumericUpDown()
        Me.txtBevelTeethMate = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtBevelBacklashRevised = New System.Windows.Forms.TextBox()
        Me.txtBevelBacklash = New System.Windows.Forms.TextBox()
        Me.cboBevelHandofSpiralRevised = New System.Windows.Forms.ComboBox()
        Me.txtBevelHandofSpiral = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cboBevelAGMAClassRevised = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.cboBevelManufacturingMethodRevised = New System.Windows.Forms.ComboBox()
        Me.txtBevelManufacturingMethod = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtBevelToothThicknessRevised = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtBevelPressureAngleRevised = New System.Windows.Forms.TextBox()
        Me.txtBevelPressureAngle = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtBevelAGMAClass = New System.Windows.Forms.TextBox()
        Me.cboBevelTypeRevised = New System.Windows.Forms.ComboBox()
        Me.nudBevelTeethMeRevised = New System.Windows.Forms.NumericUpDown()
        Me.txtBevelType = New System.Windows.Forms.TextBox()
        Me.txtBevelToothThickness = New System.Windows.Forms.TextBox()
        Me.txtBevelModuleRevised = New System.Windows.Forms.TextBox()
        Me.txtBevelModule = New System.Windows.Forms.TextBox()
        Me.txtBevelFaceWidthRevised = New System.Windows.Forms.TextBox()
        Me.txtBevelFaceWidth = New System.Windows.Forms.TextBox()
        Me.txtBevelTeethMe = New System.Windows.Forms.TextBox()
        Me.txtBevelDiametralPitchRevised = New System.Windows.Forms.TextBox()
        Me.txtBevelDiametralPitch = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtBevelActivePart = New System.Windows.Forms.TextBox()
        Me.tabSplineEXT = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txtSplineEXTDiameterMinorMinimumRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineEXTDiameterMinorMinimum = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.txtSplineEXTDiameterMinorMaximumRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineEXTDiameterMinorMaximum = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.txtSplineEXTDiameterMajorMinimumRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineEXTDiameterMajorMinimum = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.txtSplineEXTDiameterMajorMaximumRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineEXTDiameterMajorMaximum = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.txtSplineEXTToothThicknessEffectiveMaximumRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineEXTToothThicknessEffectiveMaximum = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txtSplineEXTToothThicknessEffectiveMinimumRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineEXTToothThicknessEffectiveMinimum = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.txtSplineEXTToothThicknessActualMaximumRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineEXTToothThicknessActualMaximum = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.txtSplineEXTToothThicknessActualMinimumRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineEXTToothThicknessActualMinimum = New System.Windows.Forms.TextBox()
        Me.cboSplineEXTManufacturingMethodDINRevised = New System.Windows.Forms.ComboBox()
        Me.txtSplineEXTManufacturingMethodDIN = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cboSplineEXTTolFitOrDeviationRevised = New System.Windows.Forms.ComboBox()
        Me.cboSplineEXTTolClassOrGradeRevised = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblEXTFitClass_Deviation = New System.Windows.Forms.Label()
        Me.lblEXTTolClass_TolGrade = New System.Windows.Forms.Label()
        Me.cboSplineEXTRootAndFitRevised = New System.Windows.Forms.ComboBox()
        Me.txtSplineEXTRootAndFit = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSplineEXTToothThicknessRevised = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtSplineEXTPressureAngleRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineEXTPressureAngle = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboSplineEXTTolFitOrDeviation = New System.Windows.Forms.TextBox()
        Me.cboSplineEXTStandardRevised = New System.Windows.Forms.ComboBox()
        Me.nudSplineEXTNumberofTeethRevised = New System.Windows.Forms.NumericUpDown()
        Me.cboSplineEXTTolClassOrGrade = New System.Windows.Forms.TextBox()
        Me.txtSplineEXTStandard = New System.Windows.Forms.TextBox()
        Me.txtSplineEXTToothThickness = New System.Windows.Forms.TextBox()
        Me.txtSplineEXTModuleRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineEXTModule = New System.Windows.Forms.TextBox()
        Me.txtSplineEXTLengthRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineEXTLength = New System.Windows.Forms.TextBox()
        Me.txtSplineEXTNumberofTeeth = New System.Windows.Forms.TextBox()
        Me.txtSplineEXTDiametralPitchRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineEXTDiametralPitch = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtSplineEXTActivePart = New System.Windows.Forms.TextBox()
        Me.tabSplineINT = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txtSplineINTDiameterMinorMinimumRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineINTDiameterMinorMinimum = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.txtSplineINTDiameterMinorMaximumRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineINTDiameterMinorMaximum = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtSplineINTDiameterMajorMinimumRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineINTDiameterMajorMinimum = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txtSplineINTDiameterMajorMaximumRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineINTDiameterMajorMaximum = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.txtSplineINTSpaceWidthEffectiveMaximumRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineINTSpaceWidthEffectiveMaximum = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtSplineINTSpaceWidthEffectiveMinimumRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineINTSpaceWidthEffectiveMinimum = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtSplineINTSpaceWidthActualMaximumRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineINTSpaceWidthActualMaximum = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtSplineINTSpaceWidthActualMinimumRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineINTSpaceWidthActualMinimum = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSplineINTBlankDiameterRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineINTBlankDiameter = New System.Windows.Forms.TextBox()
        Me.cboSplineINTManufacturingMethodDINRevised = New System.Windows.Forms.ComboBox()
        Me.txtSplineINTManufacturingMethodDIN = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cboSplineINTTolFitOrDeviationRevised = New System.Windows.Forms.ComboBox()
        Me.cboSplineINTTolClassOrGradeRevised = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblINTFitClass_Deviation = New System.Windows.Forms.Label()
        Me.lblINTTolClass_TolGrade = New System.Windows.Forms.Label()
        Me.cboSplineINTRootAndFitRevised = New System.Windows.Forms.ComboBox()
        Me.txtSplineINTRootAndFit = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtSplineINTToothThicknessRevised = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtSplineINTPressureAngleRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineINTPressureAngle = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtSplineINTTolFitOrDeviation = New System.Windows.Forms.TextBox()
        Me.cboSplineINTStandardRevised = New System.Windows.Forms.ComboBox()
        Me.nudSplineINTNumberofTeethRevised = New System.Windows.Forms.NumericUpDown()
        Me.txtSplineINTTolClassOrGrade = New System.Windows.Forms.TextBox()
        Me.txtSplineINTStandard = New System.Windows.Forms.TextBox()
        Me.txtSplineINTToothThickness = New System.Windows.Forms.TextBox()
        Me.txtSplineINTModuleRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineINTModule = New System.Windows.Forms.TextBox()
        Me.txtSplineINTLengthRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineINTLength = New System.Windows.Forms.TextBox()
        Me.txtSplineINTNumberofTeeth = New System.Windows.Forms.TextBox()
        Me.txtSplineINTDiametralPitchRevised = New System.Windows.Forms.TextBox()
        Me.txtSplineINTDiametralPitch = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtSplineINTActivePart = New System.Windows.Forms.TextBox()
        Me.btnSpurLink = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnUpdateAll = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tabEdit.SuspendLayout()
        Me.tabSpur.SuspendLayout()
        Me.boxFeaturestoEdit.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.nudSpurNumberofTeethRevised, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabBevel.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.nudBevelTeethMateRevised, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBevelTeethMeRevised, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSplineEXT.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudSplineEXTNumberofTeethRevised, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSplineINT.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.nudSplineINTNumberofTeethRevised, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabEdit
        '
        resources.ApplyResources(Me.tabEdit, "tabEdit")
        Me.tabEdit.Controls.Add(Me.tabSpur)
        Me.tabEdit.Controls.Add(Me.tabBevel)
        Me.tabEdit.Controls.Add(Me.tabSplineEXT)
        Me.tabEdit.Controls.Add(Me.tabSplineINT)
        Me.tabEdit.Name = "tabEdit"
        Me.tabEdit.SelectedIndex = 0
        Me.ToolTip1.SetToolTip(Me.tabEdit, resources.GetString("tabEdit.ToolTip"))
        '
        'tabSpur
        '
        resources.ApplyResources(Me.tabSpur, "tabSpur")
        Me.tabSpur.Controls.Add(Me.boxFeaturestoEdit)
        Me.tabSpur.Controls.Add(Me.lblActiveConfiguration)
        Me.tabSpur.Controls.Add(Me.txtSpurActivePart)
        Me.tabSpur.Name = "tabSpur"
        Me.ToolTip1.SetToolTip(Me.tabSpur, resources.GetString("tabSpur.ToolTip"))
        Me.tabSpur.UseVisualStyleBackColor = True
        '
        'boxFeaturestoEdit
        '
        resources.ApplyResources(Me.boxFeaturestoEdit, "boxFeaturestoEdit")
        Me.boxFeaturestoEdit.Controls.Add(Me.GroupBox4)
        Me.boxFeaturestoEdit.Controls.Add(Me.Label48)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurBlankODRevised)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurBlankOD)
        Me.boxFeaturestoEdit.Controls.Add(Me.Label47)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurCrowningDropRevised)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurCrowningDrop)
        Me.boxFeaturestoEdit.Controls.Add(Me.Label46)
        Me.boxFeaturestoEdit.Controls.Add(Me.cboSpurCrowningTypeRevised)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurCrowningType)
        Me.boxFeaturestoEdit.Controls.Add(Me.lblSpurHandofHelix)
        Me.boxFeaturestoEdit.Controls.Add(Me.lblSpurHelicalAngle)
        Me.boxFeaturestoEdit.Controls.Add(Me.lblSpurFaceWidth)
        Me.boxFeaturestoEdit.Controls.Add(Me.lblSpurBacklash)
        Me.boxFeaturestoEdit.Controls.Add(Me.lblSpurAddMod)
        Me.boxFeaturestoEdit.Controls.Add(Me.lblSpurAddModCoef)
        Me.boxFeaturestoEdit.Controls.Add(Me.lblSpurNumberofTeeth)
        Me.boxFeaturestoEdit.Controls.Add(Me.lblSpurModuleNormal)
        Me.boxFeaturestoEdit.Controls.Add(Me.lblSpurDPn)
        Me.boxFeaturestoEdit.Controls.Add(Me.lblStandard)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurAddModRevised)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurAddMod)
        Me.boxFeaturestoEdit.Controls.Add(Me.lblRevisedValue)
        Me.boxFeaturestoEdit.Controls.Add(Me.lblCurrentValue)
        Me.boxFeaturestoEdit.Controls.Add(Me.cboSpurHandofHelixRevised)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurFaceWidthRevised)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurFaceWidth)
        Me.boxFeaturestoEdit.Controls.Add(Me.cboSpurStandardRevised)
        Me.boxFeaturestoEdit.Controls.Add(Me.nudSpurNumberofTeethRevised)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurBacklashRevised)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurBacklash)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurStandard)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurHandofHelix)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurModuleNormalRevised)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurModuleNormal)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurHelicalAngleRevised)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurHelicalAngle)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurAddModCoefRevised)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurAddModCoef)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurNumberofTeeth)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurDPnRevised)
        Me.boxFeaturestoEdit.Controls.Add(Me.txtSpurDPn)
        Me.boxFeaturestoEdit.Name = "boxFeaturestoEdit"
        Me.boxFeaturestoEdit.TabStop = False
        Me.ToolTip1.SetToolTip(Me.boxFeaturestoEdit, resources.GetString("boxFeaturestoEdit.ToolTip"))
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.chkSpurUpdateBase)
        Me.GroupBox4.Controls.Add(Me.chkSpurUpdateToothPattern)
        Me.GroupBox4.Controls.Add(Me.chkSpurUpdateToothSketch)
        Me.GroupBox4.Controls.Add(Me.chkSpurUpdateToothExtrusion)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox4, resources.GetString("GroupBox4.ToolTip"))
        '
        'chkSpurUpdateBase
        '
        resources.ApplyResources(Me.chkSpurUpdateBase, "chkSpurUpdateBase")
        Me.chkSpurUpdateBase.Name = "chkSpurUpdateBase"
        Me.ToolTip1.SetToolTip(Me.chkSpurUpdateBase, resources.GetString("chkSpurUpdateBase.ToolTip"))
        Me.chkSpurUpdateBase.UseVisualStyleBackColor = True
        '
        'chkSpurUpdateToothPattern
        '
        resources.ApplyResources(Me.chkSpurUpdateToothPattern, "chkSpurUpdateToothPattern")
        Me.chkSpurUpdateToothPattern.Name = "chkSpurUpdateToothPattern"
        Me.ToolTip1.SetToolTip(Me.chkSpurUpdateToothPattern, resources.GetString("chkSpurUpdateToothPattern.ToolTip"))
        Me.chkSpurUpdateToothPattern.UseVisualStyleBackColor = True
        '
        'chkSpurUpdateToothSketch
        '
        resources.ApplyResources(Me.chkSpurUpdateToothSketch, "chkSpurUpdateToothSketch")
        Me.chkSpurUpdateToothSketch.Name = "chkSpurUpdateToothSketch"
        Me.ToolTip1.SetToolTip(Me.chkSpurUpdateToothSketch, resources.GetString("chkSpurUpdateToothSketch.ToolTip"))
        Me.chkSpurUpdateToothSketch.UseVisualStyleBackColor = True
        '
        'chkSpurUpdateToothExtrusion
        '
        resources.ApplyResources(Me.chkSpurUpdateToothExtrusion, "chkSpurUpdateToothExtrusion")
        Me.chkSpurUpdateToothExtrusion.Name = "chkSpurUpdateToothExtrusion"
        Me.ToolTip1.SetToolTip(Me.chkSpurUpdateToothExtrusion, resources.GetString("chkSpurUpdateToothExtrusion.ToolTip"))
        Me.chkSpurUpdateToothExtrusion.UseVisualStyleBackColor = True
        '
        'Label48
        '
        resources.ApplyResources(Me.Label48, "Label48")
        Me.Label48.Name = "Label48"
        Me.ToolTip1.SetToolTip(Me.Label48, resources.GetString("Label48.ToolTip"))
        '
        'txtSpurBlankODRevised
        '
        resources.ApplyResources(Me.txtSpurBlankODRevised, "txtSpurBlankODRevised")
        Me.txtSpurBlankODRevised.Name = "txtSpurBlankODRevised"
        Me.txtSpurBlankODRevised.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSpurBlankODRevised, resources.GetString("txtSpurBlankODRevised.ToolTip"))
        '
        'txtSpurBlankOD
        '
        resources.ApplyResources(Me.txtSpurBlankOD, "txtSpurBlankOD")
        Me.txtSpurBlankOD.Name = "txtSpurBlankOD"
        Me.txtSpurBlankOD.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSpurBlankOD, resources.GetString("txtSpurBlankOD.ToolTip"))
        '
        'Label47
        '
        resources.ApplyResources(Me.Label47, "Label47")
        Me.Label47.Name = "Label47"
        Me.ToolTip1.SetToolTip(Me.Label47, resources.GetString("Label47.ToolTip"))
        '
        'txtSpurCrowningDropRevised
        '
        resources.ApplyResources(Me.txtSpurCrowningDropRevised, "txtSpurCrowningDropRevised")
        Me.txtSpurCrowningDropRevised.Name = "txtSpurCrowningDropRevised"
        Me.txtSpurCrowningDropRevised.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSpurCrowningDropRevised, resources.GetString("txtSpurCrowningDropRevised.ToolTip"))
        '
        'txtSpurCrowningDrop
        '
        resources.ApplyResources(Me.txtSpurCrowningDrop, "txtSpurCrowningDrop")
        Me.txtSpurCrowningDrop.Name = "txtSpurCrowningDrop"
        Me.txtSpurCrowningDrop.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSpurCrowningDrop, resources.GetString("txtSpurCrowningDrop.ToolTip"))
        '
        'Label46
        '
        resources.ApplyResources(Me.Label46, "Label46")
        Me.Label46.Name = "Label46"
        Me.ToolTip1.SetToolTip(Me.Label46, resources.GetString("Label46.ToolTip"))
        '
        'cboSpurCrowningTypeRevised
        '
        resources.ApplyResources(Me.cboSpurCrowningTypeRevised, "cboSpurCrowningTypeRevised")
        Me.cboSpurCrowningTypeRevised.FormattingEnabled = True
        Me.cboSpurCrowningTypeRevised.Name = "cboSpurCrowningTypeRevised"
        Me.ToolTip1.SetToolTip(Me.cboSpurCrowningTypeRevised, resources.GetString("cboSpurCrowningTypeRevised.ToolTip"))
        '
        'txtSpurCrowningType
        '
        resources.ApplyResources(Me.txtSpurCrowningType, "txtSpurCrowningType")
        Me.txtSpurCrowningType.Name = "txtSpurCrowningType"
        Me.txtSpurCrowningType.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSpurCrowningType, resources.GetString("txtSpurCrowningType.ToolTip"))
        '
        'lblSpurHandofHelix
        '
        resources.ApplyResources(Me.lblSpurHandofHelix, "lblSpurHandofHelix")
        Me.lblSpurHandofHelix.Name = "lblSpurHandofHelix"
        Me.ToolTip1.SetToolTip(Me.lblSpurHandofHelix, resources.GetString("lblSpurHandofHelix.ToolTip"))
        '
        'lblSpurHelicalAngle
        '
        resources.ApplyResources(Me.lblSpurHelicalAngle, "lblSpurHelicalAngle")
        Me.lblSpurHelicalAngle.Name = "lblSpurHelicalAngle"
        Me.ToolTip1.SetToolTip(Me.lblSpurHelicalAngle, resources.GetString("lblSpurHelicalAngle.ToolTip"))
        '
        'lblSpurFaceWidth
        '
        resources.ApplyResources(Me.lblSpurFaceWidth, "lblSpurFaceWidth")
        Me.lblSpurFaceWidth.Name = "lblSpurFaceWidth"
        Me.ToolTip1.SetToolTip(Me.lblSpurFaceWidth, resources.GetString("lblSpurFaceWidth.ToolTip"))
        '
        'lblSpurBacklash
        '
        resources.ApplyResources(Me.lblSpurBacklash, "lblSpurBacklash")
        Me.lblSpurBacklash.Name = "lblSpurBacklash"
        Me.ToolTip1.SetToolTip(Me.lblSpurBacklash, resources.GetString("lblSpurBacklash.ToolTip"))
        '
        'lblSpurAddMod
        '
        resources.ApplyResources(Me.lblSpurAddMod, "lblSpurAddMod")
        Me.lblSpurAddMod.Name = "lblSpurAddMod"
        Me.ToolTip1.SetToolTip(Me.lblSpurAddMod, resources.GetString("lblSpurAddMod.ToolTip"))
        '
        'lblSpurAddModCoef
        '
        resources.ApplyResources(Me.lblSpurAddModCoef, "lblSpurAddModCoef")
        Me.lblSpurAddModCoef.Name = "lblSpurAddModCoef"
        Me.ToolTip1.SetToolTip(Me.lblSpurAddModCoef, resources.GetString("lblSpurAddModCoef.ToolTip"))
        '
        'lblSpurNumberofTeeth
        '
        resources.ApplyResources(Me.lblSpurNumberofTeeth, "lblSpurNumberofTeeth")
        Me.lblSpurNumberofTeeth.Name = "lblSpurNumberofTeeth"
        Me.ToolTip1.SetToolTip(Me.lblSpurNumberofTeeth, resources.GetString("lblSpurNumberofTeeth.ToolTip"))
        '
        'lblSpurModuleNormal
        '
        resources.ApplyResources(Me.lblSpurModuleNormal, "lblSpurModuleNormal")
        Me.lblSpurModuleNormal.Name = "lblSpurModuleNormal"
        Me.ToolTip1.SetToolTip(Me.lblSpurModuleNormal, resources.GetString("lblSpurModuleNormal.ToolTip"))
        '
        'lblSpurDPn
        '
        resources.ApplyResources(Me.lblSpurDPn, "lblSpurDPn")
        Me.lblSpurDPn.Name = "lblSpurDPn"
        Me.ToolTip1.SetToolTip(Me.lblSpurDPn, resources.GetString("lblSpurDPn.ToolTip"))
        '
        'lblStandard
        '
        resources.ApplyResources(Me.lblStandard, "lblStandard")
        Me.lblStandard.Name = "lblStandard"
        Me.ToolTip1.SetToolTip(Me.lblStandard, resources.GetString("lblStandard.ToolTip"))
        '
        'txtSpurAddModRevised
        '
        resources.ApplyResources(Me.txtSpurAddModRevised, "txtSpurAddModRevised")
        Me.txtSpurAddModRevised.Name = "txtSpurAddModRevised"
        Me.ToolTip1.SetToolTip(Me.txtSpurAddModRevised, resources.GetString("txtSpurAddModRevised.ToolTip"))
        '
        'txtSpurAddMod
        '
        resources.ApplyResources(Me.txtSpurAddMod, "txtSpurAddMod")
        Me.txtSpurAddMod.Name = "txtSpurAddMod"
        Me.txtSpurAddMod.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSpurAddMod, resources.GetString("txtSpurAddMod.ToolTip"))
        '
        'lblRevisedValue
        '
        resources.ApplyResources(Me.lblRevisedValue, "lblRevisedValue")
        Me.lblRevisedValue.Name = "lblRevisedValue"
        Me.ToolTip1.SetToolTip(Me.lblRevisedValue, resources.GetString("lblRevisedValue.ToolTip"))
        '
        'lblCurrentValue
        '
        resources.ApplyResources(Me.lblCurrentValue, "lblCurrentValue")
        Me.lblCurrentValue.Name = "lblCurrentValue"
        Me.ToolTip1.SetToolTip(Me.lblCurrentValue, resources.GetString("lblCurrentValue.ToolTip"))
        '
        'cboSpurHandofHelixRevised
        '
        resources.ApplyResources(Me.cboSpurHandofHelixRevised, "cboSpurHandofHelixRevised")
        Me.cboSpurHandofHelixRevised.FormattingEnabled = True
        Me.cboSpurHandofHelixRevised.Name = "cboSpurHandofHelixRevised"
        Me.ToolTip1.SetToolTip(Me.cboSpurHandofHelixRevised, resources.GetString("cboSpurHandofHelixRevised.ToolTip"))
        '
        'txtSpurFaceWidthRevised
        '
        resources.ApplyResources(Me.txtSpurFaceWidthRevised, "txtSpurFaceWidthRevised")
        Me.txtSpurFaceWidthRevised.Name = "txtSpurFaceWidthRevised"
        Me.ToolTip1.SetToolTip(Me.txtSpurFaceWidthRevised, resources.GetString("txtSpurFaceWidthRevised.ToolTip"))
        '
        'txtSpurFaceWidth
        '
        resources.ApplyResources(Me.txtSpurFaceWidth, "txtSpurFaceWidth")
        Me.txtSpurFaceWidth.Name = "txtSpurFaceWidth"
        Me.txtSpurFaceWidth.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSpurFaceWidth, resources.GetString("txtSpurFaceWidth.ToolTip"))
        '
        'cboSpurStandardRevised
        '
        resources.ApplyResources(Me.cboSpurStandardRevised, "cboSpurStandardRevised")
        Me.cboSpurStandardRevised.DropDownWidth = 200
        Me.cboSpurStandardRevised.FormattingEnabled = True
        Me.cboSpurStandardRevised.Name = "cboSpurStandardRevised"
        Me.ToolTip1.SetToolTip(Me.cboSpurStandardRevised, resources.GetString("cboSpurStandardRevised.ToolTip"))
        '
        'nudSpurNumberofTeethRevised
        '
        resources.ApplyResources(Me.nudSpurNumberofTeethRevised, "nudSpurNumberofTeethRevised")
        Me.nudSpurNumberofTeethRevised.Name = "nudSpurNumberofTeethRevised"
        Me.ToolTip1.SetToolTip(Me.nudSpurNumberofTeethRevised, resources.GetString("nudSpurNumberofTeethRevised.ToolTip"))
        '
        'txtSpurBacklashRevised
        '
        resources.ApplyResources(Me.txtSpurBacklashRevised, "txtSpurBacklashRevised")
        Me.txtSpurBacklashRevised.Name = "txtSpurBacklashRevised"
        Me.ToolTip1.SetToolTip(Me.txtSpurBacklashRevised, resources.GetString("txtSpurBacklashRevised.ToolTip"))
        '
        'txtSpurBacklash
        '
        resources.ApplyResources(Me.txtSpurBacklash, "txtSpurBacklash")
        Me.txtSpurBacklash.Name = "txtSpurBacklash"
        Me.txtSpurBacklash.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSpurBacklash, resources.GetString("txtSpurBacklash.ToolTip"))
        '
        'txtSpurStandard
        '
        resources.ApplyResources(Me.txtSpurStandard, "txtSpurStandard")
        Me.txtSpurStandard.Name = "txtSpurStandard"
        Me.txtSpurStandard.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSpurStandard, resources.GetString("txtSpurStandard.ToolTip"))
        '
        'txtSpurHandofHelix
        '
        resources.ApplyResources(Me.txtSpurHandofHelix, "txtSpurHandofHelix")
        Me.txtSpurHandofHelix.Name = "txtSpurHandofHelix"
        Me.txtSpurHandofHelix.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSpurHandofHelix, resources.GetString("txtSpurHandofHelix.ToolTip"))
        '
        'txtSpurModuleNormalRevised
        '
        resources.ApplyResources(Me.txtSpurModuleNormalRevised, "txtSpurModuleNormalRevised")
        Me.txtSpurModuleNormalRevised.Name = "txtSpurModuleNormalRevised"
        Me.ToolTip1.SetToolTip(Me.txtSpurModuleNormalRevised, resources.GetString("txtSpurModuleNormalRevised.ToolTip"))
        '
        'txtSpurModuleNormal
        '
        resources.ApplyResources(Me.txtSpurModuleNormal, "txtSpurModuleNormal")
        Me.txtSpurModuleNormal.Name = "txtSpurModuleNormal"
        Me.txtSpurModuleNormal.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSpurModuleNormal, resources.GetString("txtSpurModuleNormal.ToolTip"))
        '
        'txtSpurHelicalAngleRevised
        '
        resources.ApplyResources(Me.txtSpurHelicalAngleRevised, "txtSpurHelicalAngleRevised")
        Me.txtSpurHelicalAngleRevised.Name = "txtSpurHelicalAngleRevised"
        Me.ToolTip1.SetToolTip(Me.txtSpurHelicalAngleRevised, resources.GetString("txtSpurHelicalAngleRevised.ToolTip"))
        '
        'txtSpurHelicalAngle
        '
        resources.ApplyResources(Me.txtSpurHelicalAngle, "txtSpurHelicalAngle")
        Me.txtSpurHelicalAngle.Name = "txtSpurHelicalAngle"
        Me.txtSpurHelicalAngle.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSpurHelicalAngle, resources.GetString("txtSpurHelicalAngle.ToolTip"))
        '
        'txtSpurAddModCoefRevised
        '
        resources.ApplyResources(Me.txtSpurAddModCoefRevised, "txtSpurAddModCoefRevised")
        Me.txtSpurAddModCoefRevised.Name = "txtSpurAddModCoefRevised"
        Me.ToolTip1.SetToolTip(Me.txtSpurAddModCoefRevised, resources.GetString("txtSpurAddModCoefRevised.ToolTip"))
        '
        'txtSpurAddModCoef
        '
        resources.ApplyResources(Me.txtSpurAddModCoef, "txtSpurAddModCoef")
        Me.txtSpurAddModCoef.Name = "txtSpurAddModCoef"
        Me.txtSpurAddModCoef.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSpurAddModCoef, resources.GetString("txtSpurAddModCoef.ToolTip"))
        '
        'txtSpurNumberofTeeth
        '
        resources.ApplyResources(Me.txtSpurNumberofTeeth, "txtSpurNumberofTeeth")
        Me.txtSpurNumberofTeeth.Name = "txtSpurNumberofTeeth"
        Me.txtSpurNumberofTeeth.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSpurNumberofTeeth, resources.GetString("txtSpurNumberofTeeth.ToolTip"))
        '
        'txtSpurDPnRevised
        '
        resources.ApplyResources(Me.txtSpurDPnRevised, "txtSpurDPnRevised")
        Me.txtSpurDPnRevised.Name = "txtSpurDPnRevised"
        Me.ToolTip1.SetToolTip(Me.txtSpurDPnRevised, resources.GetString("txtSpurDPnRevised.ToolTip"))
        '
        'txtSpurDPn
        '
        resources.ApplyResources(Me.txtSpurDPn, "txtSpurDPn")
        Me.txtSpurDPn.Name = "txtSpurDPn"
        Me.txtSpurDPn.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSpurDPn, resources.GetString("txtSpurDPn.ToolTip"))
        '
        'lblActiveConfiguration
        '
        resources.ApplyResources(Me.lblActiveConfiguration, "lblActiveConfiguration")
        Me.lblActiveConfiguration.Name = "lblActiveConfiguration"
        Me.ToolTip1.SetToolTip(Me.lblActiveConfiguration, resources.GetString("lblActiveConfiguration.ToolTip"))
        '
        'txtSpurActivePart
        '
        resources.ApplyResources(Me.txtSpurActivePart, "txtSpurActivePart")
        Me.txtSpurActivePart.Name = "txtSpurActivePart"
        Me.txtSpurActivePart.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSpurActivePart, resources.GetString("txtSpurActivePart.ToolTip"))
        '
        'tabBevel
        '
        resources.ApplyResources(Me.tabBevel, "tabBevel")
        Me.tabBevel.Controls.Add(Me.GroupBox3)
        Me.tabBevel.Controls.Add(Me.Label40)
        Me.tabBevel.Controls.Add(Me.txtBevelActivePart)
        Me.tabBevel.Name = "tabBevel"
        Me.ToolTip1.SetToolTip(Me.tabBevel, resources.GetString("tabBevel.ToolTip"))
        Me.tabBevel.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.Label45)
        Me.GroupBox3.Controls.Add(Me.txtBevelPitchAngleRevised)
        Me.GroupBox3.Controls.Add(Me.txtBevelPitchAngle)
        Me.GroupBox3.Controls.Add(Me.Label44)
        Me.GroupBox3.Controls.Add(Me.txtBevelKFactorRevised)
        Me.GroupBox3.Controls.Add(Me.txtBevelKFactor)
        Me.GroupBox3.Controls.Add(Me.Label43)
        Me.GroupBox3.Controls.Add(Me.txtBevelSpiralAngleRevised)
        Me.GroupBox3.Controls.Add(Me.txtBevelSpiralAngle)
        Me.GroupBox3.Controls.Add(Me.Label42)
        Me.GroupBox3.Controls.Add(Me.txtBevelSumOfPitchAnglesRevised)
        Me.GroupBox3.Controls.Add(Me.txtBevelSumOfPitchAngles)
        Me.GroupBox3.Controls.Add(Me.Label41)
        Me.GroupBox3.Controls.Add(Me.txtBevelCrowntoBackRevised)
        Me.GroupBox3.Controls.Add(Me.txtBevelCrowntoBack)
        Me.GroupBox3.Controls.Add(Me.Label31)
        Me.GroupBox3.Controls.Add(Me.nudBevelTeethMateRevised)
        Me.GroupBox3.Controls.Add(Me.txtBevelTeethMate)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtBevelBacklashRevised)
        Me.GroupBox3.Controls.Add(Me.txtBevelBacklash)
        Me.GroupBox3.Controls.Add(Me.cboBevelHandofSpiralRevised)
        Me.GroupBox3.Controls.Add(Me.txtBevelHandofSpiral)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.cboBevelAGMAClassRevised)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.Label30)
        Me.GroupBox3.Controls.Add(Me.cboBevelManufacturingMethodRevised)
        Me.GroupBox3.Controls.Add(Me.txtBevelManufacturingMethod)
        Me.GroupBox3.Controls.Add(Me.Label32)
        Me.GroupBox3.Controls.Add(Me.Label33)
        Me.GroupBox3.Controls.Add(Me.txtBevelToothThicknessRevised)
        Me.GroupBox3.Controls.Add(Me.Label34)
        Me.GroupBox3.Controls.Add(Me.Label35)
        Me.GroupBox3.Controls.Add(Me.Label36)
        Me.GroupBox3.Controls.Add(Me.Label37)
        Me.GroupBox3.Controls.Add(Me.txtBevelPressureAngleRevised)
        Me.GroupBox3.Controls.Add(Me.txtBevelPressureAngle)
        Me.GroupBox3.Controls.Add(Me.Label38)
        Me.GroupBox3.Controls.Add(Me.Label39)
        Me.GroupBox3.Controls.Add(Me.txtBevelAGMAClass)
        Me.GroupBox3.Controls.Add(Me.cboBevelTypeRevised)
        Me.GroupBox3.Controls.Add(Me.nudBevelTeethMeRevised)
        Me.GroupBox3.Controls.Add(Me.txtBevelType)
        Me.GroupBox3.Controls.Add(Me.txtBevelToothThickness)
        Me.GroupBox3.Controls.Add(Me.txtBevelModuleRevised)
        Me.GroupBox3.Controls.Add(Me.txtBevelModule)
        Me.GroupBox3.Controls.Add(Me.txtBevelFaceWidthRevised)
        Me.GroupBox3.Controls.Add(Me.txtBevelFaceWidth)
        Me.GroupBox3.Controls.Add(Me.txtBevelTeethMe)
        Me.GroupBox3.Controls.Add(Me.txtBevelDiametralPitchRevised)
        Me.GroupBox3.Controls.Add(Me.txtBevelDiametralPitch)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox3, resources.GetString("GroupBox3.ToolTip"))
        '
        'Label45
        '
        resources.ApplyResources(Me.Label45, "Label45")
        Me.Label45.Name = "Label45"
        Me.ToolTip1.SetToolTip(Me.Label45, resources.GetString("Label45.ToolTip"))
        '
        'txtBevelPitchAngleRevised
        '
        resources.ApplyResources(Me.txtBevelPitchAngleRevised, "txtBevelPitchAngleRevised")
        Me.txtBevelPitchAngleRevised.Name = "txtBevelPitchAngleRevised"
        Me.txtBevelPitchAngleRevised.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelPitchAngleRevised, resources.GetString("txtBevelPitchAngleRevised.ToolTip"))
        '
        'txtBevelPitchAngle
        '
        resources.ApplyResources(Me.txtBevelPitchAngle, "txtBevelPitchAngle")
        Me.txtBevelPitchAngle.Name = "txtBevelPitchAngle"
        Me.txtBevelPitchAngle.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelPitchAngle, resources.GetString("txtBevelPitchAngle.ToolTip"))
        '
        'Label44
        '
        resources.ApplyResources(Me.Label44, "Label44")
        Me.Label44.Name = "Label44"
        Me.ToolTip1.SetToolTip(Me.Label44, resources.GetString("Label44.ToolTip"))
        '
        'txtBevelKFactorRevised
        '
        resources.ApplyResources(Me.txtBevelKFactorRevised, "txtBevelKFactorRevised")
        Me.txtBevelKFactorRevised.Name = "txtBevelKFactorRevised"
        Me.txtBevelKFactorRevised.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelKFactorRevised, resources.GetString("txtBevelKFactorRevised.ToolTip"))
        '
        'txtBevelKFactor
        '
        resources.ApplyResources(Me.txtBevelKFactor, "txtBevelKFactor")
        Me.txtBevelKFactor.Name = "txtBevelKFactor"
        Me.txtBevelKFactor.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelKFactor, resources.GetString("txtBevelKFactor.ToolTip"))
        '
        'Label43
        '
        resources.ApplyResources(Me.Label43, "Label43")
        Me.Label43.Name = "Label43"
        Me.ToolTip1.SetToolTip(Me.Label43, resources.GetString("Label43.ToolTip"))
        '
        'txtBevelSpiralAngleRevised
        '
        resources.ApplyResources(Me.txtBevelSpiralAngleRevised, "txtBevelSpiralAngleRevised")
        Me.txtBevelSpiralAngleRevised.Name = "txtBevelSpiralAngleRevised"
        Me.ToolTip1.SetToolTip(Me.txtBevelSpiralAngleRevised, resources.GetString("txtBevelSpiralAngleRevised.ToolTip"))
        '
        'txtBevelSpiralAngle
        '
        resources.ApplyResources(Me.txtBevelSpiralAngle, "txtBevelSpiralAngle")
        Me.txtBevelSpiralAngle.Name = "txtBevelSpiralAngle"
        Me.txtBevelSpiralAngle.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelSpiralAngle, resources.GetString("txtBevelSpiralAngle.ToolTip"))
        '
        'Label42
        '
        resources.ApplyResources(Me.Label42, "Label42")
        Me.Label42.Name = "Label42"
        Me.ToolTip1.SetToolTip(Me.Label42, resources.GetString("Label42.ToolTip"))
        '
        'txtBevelSumOfPitchAnglesRevised
        '
        resources.ApplyResources(Me.txtBevelSumOfPitchAnglesRevised, "txtBevelSumOfPitchAnglesRevised")
        Me.txtBevelSumOfPitchAnglesRevised.Name = "txtBevelSumOfPitchAnglesRevised"
        Me.ToolTip1.SetToolTip(Me.txtBevelSumOfPitchAnglesRevised, resources.GetString("txtBevelSumOfPitchAnglesRevised.ToolTip"))
        '
        'txtBevelSumOfPitchAngles
        '
        resources.ApplyResources(Me.txtBevelSumOfPitchAngles, "txtBevelSumOfPitchAngles")
        Me.txtBevelSumOfPitchAngles.Name = "txtBevelSumOfPitchAngles"
        Me.txtBevelSumOfPitchAngles.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelSumOfPitchAngles, resources.GetString("txtBevelSumOfPitchAngles.ToolTip"))
        '
        'Label41
        '
        resources.ApplyResources(Me.Label41, "Label41")
        Me.Label41.Name = "Label41"
        Me.ToolTip1.SetToolTip(Me.Label41, resources.GetString("Label41.ToolTip"))
        '
        'txtBevelCrowntoBackRevised
        '
        resources.ApplyResources(Me.txtBevelCrowntoBackRevised, "txtBevelCrowntoBackRevised")
        Me.txtBevelCrowntoBackRevised.Name = "txtBevelCrowntoBackRevised"
        Me.ToolTip1.SetToolTip(Me.txtBevelCrowntoBackRevised, resources.GetString("txtBevelCrowntoBackRevised.ToolTip"))
        '
        'txtBevelCrowntoBack
        '
        resources.ApplyResources(Me.txtBevelCrowntoBack, "txtBevelCrowntoBack")
        Me.txtBevelCrowntoBack.Name = "txtBevelCrowntoBack"
        Me.txtBevelCrowntoBack.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelCrowntoBack, resources.GetString("txtBevelCrowntoBack.ToolTip"))
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.Name = "Label31"
        Me.ToolTip1.SetToolTip(Me.Label31, resources.GetString("Label31.ToolTip"))
        '
        'nudBevelTeethMateRevised
        '
        resources.ApplyResources(Me.nudBevelTeethMateRevised, "nudBevelTeethMateRevised")
        Me.nudBevelTeethMateRevised.Name = "nudBevelTeethMateRevised"
        Me.ToolTip1.SetToolTip(Me.nudBevelTeethMateRevised, resources.GetString("nudBevelTeethMateRevised.ToolTip"))
        '
        'txtBevelTeethMate
        '
        resources.ApplyResources(Me.txtBevelTeethMate, "txtBevelTeethMate")
        Me.txtBevelTeethMate.Name = "txtBevelTeethMate"
        Me.txtBevelTeethMate.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelTeethMate, resources.GetString("txtBevelTeethMate.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.ToolTip1.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'txtBevelBacklashRevised
        '
        resources.ApplyResources(Me.txtBevelBacklashRevised, "txtBevelBacklashRevised")
        Me.txtBevelBacklashRevised.Name = "txtBevelBacklashRevised"
        Me.ToolTip1.SetToolTip(Me.txtBevelBacklashRevised, resources.GetString("txtBevelBacklashRevised.ToolTip"))
        '
        'txtBevelBacklash
        '
        resources.ApplyResources(Me.txtBevelBacklash, "txtBevelBacklash")
        Me.txtBevelBacklash.Name = "txtBevelBacklash"
        Me.txtBevelBacklash.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelBacklash, resources.GetString("txtBevelBacklash.ToolTip"))
        '
        'cboBevelHandofSpiralRevised
        '
        resources.ApplyResources(Me.cboBevelHandofSpiralRevised, "cboBevelHandofSpiralRevised")
        Me.cboBevelHandofSpiralRevised.FormattingEnabled = True
        Me.cboBevelHandofSpiralRevised.Name = "cboBevelHandofSpiralRevised"
        Me.ToolTip1.SetToolTip(Me.cboBevelHandofSpiralRevised, resources.GetString("cboBevelHandofSpiralRevised.ToolTip"))
        '
        'txtBevelHandofSpiral
        '
        resources.ApplyResources(Me.txtBevelHandofSpiral, "txtBevelHandofSpiral")
        Me.txtBevelHandofSpiral.Name = "txtBevelHandofSpiral"
        Me.txtBevelHandofSpiral.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelHandofSpiral, resources.GetString("txtBevelHandofSpiral.ToolTip"))
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        Me.ToolTip1.SetToolTip(Me.Label15, resources.GetString("Label15.ToolTip"))
        '
        'cboBevelAGMAClassRevised
        '
        resources.ApplyResources(Me.cboBevelAGMAClassRevised, "cboBevelAGMAClassRevised")
        Me.cboBevelAGMAClassRevised.FormattingEnabled = True
        Me.cboBevelAGMAClassRevised.Name = "cboBevelAGMAClassRevised"
        Me.ToolTip1.SetToolTip(Me.cboBevelAGMAClassRevised, resources.GetString("cboBevelAGMAClassRevised.ToolTip"))
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        Me.ToolTip1.SetToolTip(Me.Label19, resources.GetString("Label19.ToolTip"))
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        Me.ToolTip1.SetToolTip(Me.Label20, resources.GetString("Label20.ToolTip"))
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.Name = "Label30"
        Me.ToolTip1.SetToolTip(Me.Label30, resources.GetString("Label30.ToolTip"))
        '
        'cboBevelManufacturingMethodRevised
        '
        resources.ApplyResources(Me.cboBevelManufacturingMethodRevised, "cboBevelManufacturingMethodRevised")
        Me.cboBevelManufacturingMethodRevised.FormattingEnabled = True
        Me.cboBevelManufacturingMethodRevised.Name = "cboBevelManufacturingMethodRevised"
        Me.ToolTip1.SetToolTip(Me.cboBevelManufacturingMethodRevised, resources.GetString("cboBevelManufacturingMethodRevised.ToolTip"))
        '
        'txtBevelManufacturingMethod
        '
        resources.ApplyResources(Me.txtBevelManufacturingMethod, "txtBevelManufacturingMethod")
        Me.txtBevelManufacturingMethod.Name = "txtBevelManufacturingMethod"
        Me.txtBevelManufacturingMethod.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelManufacturingMethod, resources.GetString("txtBevelManufacturingMethod.ToolTip"))
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.Name = "Label32"
        Me.ToolTip1.SetToolTip(Me.Label32, resources.GetString("Label32.ToolTip"))
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.Name = "Label33"
        Me.ToolTip1.SetToolTip(Me.Label33, resources.GetString("Label33.ToolTip"))
        '
        'txtBevelToothThicknessRevised
        '
        resources.ApplyResources(Me.txtBevelToothThicknessRevised, "txtBevelToothThicknessRevised")
        Me.txtBevelToothThicknessRevised.Name = "txtBevelToothThicknessRevised"
        Me.txtBevelToothThicknessRevised.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelToothThicknessRevised, resources.GetString("txtBevelToothThicknessRevised.ToolTip"))
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.Label34.Name = "Label34"
        Me.ToolTip1.SetToolTip(Me.Label34, resources.GetString("Label34.ToolTip"))
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.Label35.Name = "Label35"
        Me.ToolTip1.SetToolTip(Me.Label35, resources.GetString("Label35.ToolTip"))
        '
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.Label36.Name = "Label36"
        Me.ToolTip1.SetToolTip(Me.Label36, resources.GetString("Label36.ToolTip"))
        '
        'Label37
        '
        resources.ApplyResources(Me.Label37, "Label37")
        Me.Label37.Name = "Label37"
        Me.ToolTip1.SetToolTip(Me.Label37, resources.GetString("Label37.ToolTip"))
        '
        'txtBevelPressureAngleRevised
        '
        resources.ApplyResources(Me.txtBevelPressureAngleRevised, "txtBevelPressureAngleRevised")
        Me.txtBevelPressureAngleRevised.Name = "txtBevelPressureAngleRevised"
        Me.ToolTip1.SetToolTip(Me.txtBevelPressureAngleRevised, resources.GetString("txtBevelPressureAngleRevised.ToolTip"))
        '
        'txtBevelPressureAngle
        '
        resources.ApplyResources(Me.txtBevelPressureAngle, "txtBevelPressureAngle")
        Me.txtBevelPressureAngle.Name = "txtBevelPressureAngle"
        Me.txtBevelPressureAngle.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelPressureAngle, resources.GetString("txtBevelPressureAngle.ToolTip"))
        '
        'Label38
        '
        resources.ApplyResources(Me.Label38, "Label38")
        Me.Label38.Name = "Label38"
        Me.ToolTip1.SetToolTip(Me.Label38, resources.GetString("Label38.ToolTip"))
        '
        'Label39
        '
        resources.ApplyResources(Me.Label39, "Label39")
        Me.Label39.Name = "Label39"
        Me.ToolTip1.SetToolTip(Me.Label39, resources.GetString("Label39.ToolTip"))
        '
        'txtBevelAGMAClass
        '
        resources.ApplyResources(Me.txtBevelAGMAClass, "txtBevelAGMAClass")
        Me.txtBevelAGMAClass.Name = "txtBevelAGMAClass"
        Me.txtBevelAGMAClass.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelAGMAClass, resources.GetString("txtBevelAGMAClass.ToolTip"))
        '
        'cboBevelTypeRevised
        '
        resources.ApplyResources(Me.cboBevelTypeRevised, "cboBevelTypeRevised")
        Me.cboBevelTypeRevised.DropDownWidth = 200
        Me.cboBevelTypeRevised.FormattingEnabled = True
        Me.cboBevelTypeRevised.Name = "cboBevelTypeRevised"
        Me.ToolTip1.SetToolTip(Me.cboBevelTypeRevised, resources.GetString("cboBevelTypeRevised.ToolTip"))
        '
        'nudBevelTeethMeRevised
        '
        resources.ApplyResources(Me.nudBevelTeethMeRevised, "nudBevelTeethMeRevised")
        Me.nudBevelTeethMeRevised.Name = "nudBevelTeethMeRevised"
        Me.ToolTip1.SetToolTip(Me.nudBevelTeethMeRevised, resources.GetString("nudBevelTeethMeRevised.ToolTip"))
        '
        'txtBevelType
        '
        resources.ApplyResources(Me.txtBevelType, "txtBevelType")
        Me.txtBevelType.Name = "txtBevelType"
        Me.txtBevelType.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelType, resources.GetString("txtBevelType.ToolTip"))
        '
        'txtBevelToothThickness
        '
        resources.ApplyResources(Me.txtBevelToothThickness, "txtBevelToothThickness")
        Me.txtBevelToothThickness.Name = "txtBevelToothThickness"
        Me.txtBevelToothThickness.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelToothThickness, resources.GetString("txtBevelToothThickness.ToolTip"))
        '
        'txtBevelModuleRevised
        '
        resources.ApplyResources(Me.txtBevelModuleRevised, "txtBevelModuleRevised")
        Me.txtBevelModuleRevised.Name = "txtBevelModuleRevised"
        Me.ToolTip1.SetToolTip(Me.txtBevelModuleRevised, resources.GetString("txtBevelModuleRevised.ToolTip"))
        '
        'txtBevelModule
        '
        resources.ApplyResources(Me.txtBevelModule, "txtBevelModule")
        Me.txtBevelModule.Name = "txtBevelModule"
        Me.txtBevelModule.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelModule, resources.GetString("txtBevelModule.ToolTip"))
        '
        'txtBevelFaceWidthRevised
        '
        resources.ApplyResources(Me.txtBevelFaceWidthRevised, "txtBevelFaceWidthRevised")
        Me.txtBevelFaceWidthRevised.Name = "txtBevelFaceWidthRevised"
        Me.ToolTip1.SetToolTip(Me.txtBevelFaceWidthRevised, resources.GetString("txtBevelFaceWidthRevised.ToolTip"))
        '
        'txtBevelFaceWidth
        '
        resources.ApplyResources(Me.txtBevelFaceWidth, "txtBevelFaceWidth")
        Me.txtBevelFaceWidth.Name = "txtBevelFaceWidth"
        Me.txtBevelFaceWidth.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelFaceWidth, resources.GetString("txtBevelFaceWidth.ToolTip"))
        '
        'txtBevelTeethMe
        '
        resources.ApplyResources(Me.txtBevelTeethMe, "txtBevelTeethMe")
        Me.txtBevelTeethMe.Name = "txtBevelTeethMe"
        Me.txtBevelTeethMe.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelTeethMe, resources.GetString("txtBevelTeethMe.ToolTip"))
        '
        'txtBevelDiametralPitchRevised
        '
        resources.ApplyResources(Me.txtBevelDiametralPitchRevised, "txtBevelDiametralPitchRevised")
        Me.txtBevelDiametralPitchRevised.Name = "txtBevelDiametralPitchRevised"
        Me.ToolTip1.SetToolTip(Me.txtBevelDiametralPitchRevised, resources.GetString("txtBevelDiametralPitchRevised.ToolTip"))
        '
        'txtBevelDiametralPitch
        '
        resources.ApplyResources(Me.txtBevelDiametralPitch, "txtBevelDiametralPitch")
        Me.txtBevelDiametralPitch.Name = "txtBevelDiametralPitch"
        Me.txtBevelDiametralPitch.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelDiametralPitch, resources.GetString("txtBevelDiametralPitch.ToolTip"))
        '
        'Label40
        '
        resources.ApplyResources(Me.Label40, "Label40")
        Me.Label40.Name = "Label40"
        Me.ToolTip1.SetToolTip(Me.Label40, resources.GetString("Label40.ToolTip"))
        '
        'txtBevelActivePart
        '
        resources.ApplyResources(Me.txtBevelActivePart, "txtBevelActivePart")
        Me.txtBevelActivePart.Name = "txtBevelActivePart"
        Me.txtBevelActivePart.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtBevelActivePart, resources.GetString("txtBevelActivePart.ToolTip"))
        '
        'tabSplineEXT
        '
        resources.ApplyResources(Me.tabSplineEXT, "tabSplineEXT")
        Me.tabSplineEXT.Controls.Add(Me.GroupBox1)
        Me.tabSplineEXT.Controls.Add(Me.Label13)
        Me.tabSplineEXT.Controls.Add(Me.txtSplineEXTActivePart)
        Me.tabSplineEXT.Name = "tabSplineEXT"
        Me.ToolTip1.SetToolTip(Me.tabSplineEXT, resources.GetString("tabSplineEXT.ToolTip"))
        Me.tabSplineEXT.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Label57)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTDiameterMinorMinimumRevised)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTDiameterMinorMinimum)
        Me.GroupBox1.Controls.Add(Me.Label58)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTDiameterMinorMaximumRevised)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTDiameterMinorMaximum)
        Me.GroupBox1.Controls.Add(Me.Label59)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTDiameterMajorMinimumRevised)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTDiameterMajorMinimum)
        Me.GroupBox1.Controls.Add(Me.Label60)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTDiameterMajorMaximumRevised)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTDiameterMajorMaximum)
        Me.GroupBox1.Controls.Add(Me.Label61)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTToothThicknessEffectiveMaximumRevised)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTToothThicknessEffectiveMaximum)
        Me.GroupBox1.Controls.Add(Me.Label62)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTToothThicknessEffectiveMinimumRevised)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTToothThicknessEffectiveMinimum)
        Me.GroupBox1.Controls.Add(Me.Label63)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTToothThicknessActualMaximumRevised)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTToothThicknessActualMaximum)
        Me.GroupBox1.Controls.Add(Me.Label64)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTToothThicknessActualMinimumRevised)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTToothThicknessActualMinimum)
        Me.GroupBox1.Controls.Add(Me.cboSplineEXTManufacturingMethodDINRevised)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTManufacturingMethodDIN)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.cboSplineEXTTolFitOrDeviationRevised)
        Me.GroupBox1.Controls.Add(Me.cboSplineEXTTolClassOrGradeRevised)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblEXTFitClass_Deviation)
        Me.GroupBox1.Controls.Add(Me.lblEXTTolClass_TolGrade)
        Me.GroupBox1.Controls.Add(Me.cboSplineEXTRootAndFitRevised)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTRootAndFit)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTToothThicknessRevised)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTPressureAngleRevised)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTPressureAngle)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.cboSplineEXTTolFitOrDeviation)
        Me.GroupBox1.Controls.Add(Me.cboSplineEXTStandardRevised)
        Me.GroupBox1.Controls.Add(Me.nudSplineEXTNumberofTeethRevised)
        Me.GroupBox1.Controls.Add(Me.cboSplineEXTTolClassOrGrade)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTStandard)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTToothThickness)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTModuleRevised)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTModule)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTLengthRevised)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTLength)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTNumberofTeeth)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTDiametralPitchRevised)
        Me.GroupBox1.Controls.Add(Me.txtSplineEXTDiametralPitch)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'Label57
        '
        resources.ApplyResources(Me.Label57, "Label57")
        Me.Label57.Name = "Label57"
        Me.ToolTip1.SetToolTip(Me.Label57, resources.GetString("Label57.ToolTip"))
        '
        'txtSplineEXTDiameterMinorMinimumRevised
        '
        resources.ApplyResources(Me.txtSplineEXTDiameterMinorMinimumRevised, "txtSplineEXTDiameterMinorMinimumRevised")
        Me.txtSplineEXTDiameterMinorMinimumRevised.Name = "txtSplineEXTDiameterMinorMinimumRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTDiameterMinorMinimumRevised, resources.GetString("txtSplineEXTDiameterMinorMinimumRevised.ToolTip"))
        '
        'txtSplineEXTDiameterMinorMinimum
        '
        resources.ApplyResources(Me.txtSplineEXTDiameterMinorMinimum, "txtSplineEXTDiameterMinorMinimum")
        Me.txtSplineEXTDiameterMinorMinimum.Name = "txtSplineEXTDiameterMinorMinimum"
        Me.txtSplineEXTDiameterMinorMinimum.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTDiameterMinorMinimum, resources.GetString("txtSplineEXTDiameterMinorMinimum.ToolTip"))
        '
        'Label58
        '
        resources.ApplyResources(Me.Label58, "Label58")
        Me.Label58.Name = "Label58"
        Me.ToolTip1.SetToolTip(Me.Label58, resources.GetString("Label58.ToolTip"))
        '
        'txtSplineEXTDiameterMinorMaximumRevised
        '
        resources.ApplyResources(Me.txtSplineEXTDiameterMinorMaximumRevised, "txtSplineEXTDiameterMinorMaximumRevised")
        Me.txtSplineEXTDiameterMinorMaximumRevised.Name = "txtSplineEXTDiameterMinorMaximumRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTDiameterMinorMaximumRevised, resources.GetString("txtSplineEXTDiameterMinorMaximumRevised.ToolTip"))
        '
        'txtSplineEXTDiameterMinorMaximum
        '
        resources.ApplyResources(Me.txtSplineEXTDiameterMinorMaximum, "txtSplineEXTDiameterMinorMaximum")
        Me.txtSplineEXTDiameterMinorMaximum.Name = "txtSplineEXTDiameterMinorMaximum"
        Me.txtSplineEXTDiameterMinorMaximum.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTDiameterMinorMaximum, resources.GetString("txtSplineEXTDiameterMinorMaximum.ToolTip"))
        '
        'Label59
        '
        resources.ApplyResources(Me.Label59, "Label59")
        Me.Label59.Name = "Label59"
        Me.ToolTip1.SetToolTip(Me.Label59, resources.GetString("Label59.ToolTip"))
        '
        'txtSplineEXTDiameterMajorMinimumRevised
        '
        resources.ApplyResources(Me.txtSplineEXTDiameterMajorMinimumRevised, "txtSplineEXTDiameterMajorMinimumRevised")
        Me.txtSplineEXTDiameterMajorMinimumRevised.Name = "txtSplineEXTDiameterMajorMinimumRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTDiameterMajorMinimumRevised, resources.GetString("txtSplineEXTDiameterMajorMinimumRevised.ToolTip"))
        '
        'txtSplineEXTDiameterMajorMinimum
        '
        resources.ApplyResources(Me.txtSplineEXTDiameterMajorMinimum, "txtSplineEXTDiameterMajorMinimum")
        Me.txtSplineEXTDiameterMajorMinimum.Name = "txtSplineEXTDiameterMajorMinimum"
        Me.txtSplineEXTDiameterMajorMinimum.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTDiameterMajorMinimum, resources.GetString("txtSplineEXTDiameterMajorMinimum.ToolTip"))
        '
        'Label60
        '
        resources.ApplyResources(Me.Label60, "Label60")
        Me.Label60.Name = "Label60"
        Me.ToolTip1.SetToolTip(Me.Label60, resources.GetString("Label60.ToolTip"))
        '
        'txtSplineEXTDiameterMajorMaximumRevised
        '
        resources.ApplyResources(Me.txtSplineEXTDiameterMajorMaximumRevised, "txtSplineEXTDiameterMajorMaximumRevised")
        Me.txtSplineEXTDiameterMajorMaximumRevised.Name = "txtSplineEXTDiameterMajorMaximumRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTDiameterMajorMaximumRevised, resources.GetString("txtSplineEXTDiameterMajorMaximumRevised.ToolTip"))
        '
        'txtSplineEXTDiameterMajorMaximum
        '
        resources.ApplyResources(Me.txtSplineEXTDiameterMajorMaximum, "txtSplineEXTDiameterMajorMaximum")
        Me.txtSplineEXTDiameterMajorMaximum.Name = "txtSplineEXTDiameterMajorMaximum"
        Me.txtSplineEXTDiameterMajorMaximum.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTDiameterMajorMaximum, resources.GetString("txtSplineEXTDiameterMajorMaximum.ToolTip"))
        '
        'Label61
        '
        resources.ApplyResources(Me.Label61, "Label61")
        Me.Label61.Name = "Label61"
        Me.ToolTip1.SetToolTip(Me.Label61, resources.GetString("Label61.ToolTip"))
        '
        'txtSplineEXTToothThicknessEffectiveMaximumRevised
        '
        resources.ApplyResources(Me.txtSplineEXTToothThicknessEffectiveMaximumRevised, "txtSplineEXTToothThicknessEffectiveMaximumRevised")
        Me.txtSplineEXTToothThicknessEffectiveMaximumRevised.Name = "txtSplineEXTToothThicknessEffectiveMaximumRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTToothThicknessEffectiveMaximumRevised, resources.GetString("txtSplineEXTToothThicknessEffectiveMaximumRevised.ToolTip"))
        '
        'txtSplineEXTToothThicknessEffectiveMaximum
        '
        resources.ApplyResources(Me.txtSplineEXTToothThicknessEffectiveMaximum, "txtSplineEXTToothThicknessEffectiveMaximum")
        Me.txtSplineEXTToothThicknessEffectiveMaximum.Name = "txtSplineEXTToothThicknessEffectiveMaximum"
        Me.txtSplineEXTToothThicknessEffectiveMaximum.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTToothThicknessEffectiveMaximum, resources.GetString("txtSplineEXTToothThicknessEffectiveMaximum.ToolTip"))
        '
        'Label62
        '
        resources.ApplyResources(Me.Label62, "Label62")
        Me.Label62.Name = "Label62"
        Me.ToolTip1.SetToolTip(Me.Label62, resources.GetString("Label62.ToolTip"))
        '
        'txtSplineEXTToothThicknessEffectiveMinimumRevised
        '
        resources.ApplyResources(Me.txtSplineEXTToothThicknessEffectiveMinimumRevised, "txtSplineEXTToothThicknessEffectiveMinimumRevised")
        Me.txtSplineEXTToothThicknessEffectiveMinimumRevised.Name = "txtSplineEXTToothThicknessEffectiveMinimumRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTToothThicknessEffectiveMinimumRevised, resources.GetString("txtSplineEXTToothThicknessEffectiveMinimumRevised.ToolTip"))
        '
        'txtSplineEXTToothThicknessEffectiveMinimum
        '
        resources.ApplyResources(Me.txtSplineEXTToothThicknessEffectiveMinimum, "txtSplineEXTToothThicknessEffectiveMinimum")
        Me.txtSplineEXTToothThicknessEffectiveMinimum.Name = "txtSplineEXTToothThicknessEffectiveMinimum"
        Me.txtSplineEXTToothThicknessEffectiveMinimum.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTToothThicknessEffectiveMinimum, resources.GetString("txtSplineEXTToothThicknessEffectiveMinimum.ToolTip"))
        '
        'Label63
        '
        resources.ApplyResources(Me.Label63, "Label63")
        Me.Label63.Name = "Label63"
        Me.ToolTip1.SetToolTip(Me.Label63, resources.GetString("Label63.ToolTip"))
        '
        'txtSplineEXTToothThicknessActualMaximumRevised
        '
        resources.ApplyResources(Me.txtSplineEXTToothThicknessActualMaximumRevised, "txtSplineEXTToothThicknessActualMaximumRevised")
        Me.txtSplineEXTToothThicknessActualMaximumRevised.Name = "txtSplineEXTToothThicknessActualMaximumRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTToothThicknessActualMaximumRevised, resources.GetString("txtSplineEXTToothThicknessActualMaximumRevised.ToolTip"))
        '
        'txtSplineEXTToothThicknessActualMaximum
        '
        resources.ApplyResources(Me.txtSplineEXTToothThicknessActualMaximum, "txtSplineEXTToothThicknessActualMaximum")
        Me.txtSplineEXTToothThicknessActualMaximum.Name = "txtSplineEXTToothThicknessActualMaximum"
        Me.txtSplineEXTToothThicknessActualMaximum.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTToothThicknessActualMaximum, resources.GetString("txtSplineEXTToothThicknessActualMaximum.ToolTip"))
        '
        'Label64
        '
        resources.ApplyResources(Me.Label64, "Label64")
        Me.Label64.Name = "Label64"
        Me.ToolTip1.SetToolTip(Me.Label64, resources.GetString("Label64.ToolTip"))
        '
        'txtSplineEXTToothThicknessActualMinimumRevised
        '
        resources.ApplyResources(Me.txtSplineEXTToothThicknessActualMinimumRevised, "txtSplineEXTToothThicknessActualMinimumRevised")
        Me.txtSplineEXTToothThicknessActualMinimumRevised.Name = "txtSplineEXTToothThicknessActualMinimumRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTToothThicknessActualMinimumRevised, resources.GetString("txtSplineEXTToothThicknessActualMinimumRevised.ToolTip"))
        '
        'txtSplineEXTToothThicknessActualMinimum
        '
        resources.ApplyResources(Me.txtSplineEXTToothThicknessActualMinimum, "txtSplineEXTToothThicknessActualMinimum")
        Me.txtSplineEXTToothThicknessActualMinimum.Name = "txtSplineEXTToothThicknessActualMinimum"
        Me.txtSplineEXTToothThicknessActualMinimum.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTToothThicknessActualMinimum, resources.GetString("txtSplineEXTToothThicknessActualMinimum.ToolTip"))
        '
        'cboSplineEXTManufacturingMethodDINRevised
        '
        resources.ApplyResources(Me.cboSplineEXTManufacturingMethodDINRevised, "cboSplineEXTManufacturingMethodDINRevised")
        Me.cboSplineEXTManufacturingMethodDINRevised.FormattingEnabled = True
        Me.cboSplineEXTManufacturingMethodDINRevised.Name = "cboSplineEXTManufacturingMethodDINRevised"
        Me.ToolTip1.SetToolTip(Me.cboSplineEXTManufacturingMethodDINRevised, resources.GetString("cboSplineEXTManufacturingMethodDINRevised.ToolTip"))
        '
        'txtSplineEXTManufacturingMethodDIN
        '
        resources.ApplyResources(Me.txtSplineEXTManufacturingMethodDIN, "txtSplineEXTManufacturingMethodDIN")
        Me.txtSplineEXTManufacturingMethodDIN.Name = "txtSplineEXTManufacturingMethodDIN"
        Me.txtSplineEXTManufacturingMethodDIN.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTManufacturingMethodDIN, resources.GetString("txtSplineEXTManufacturingMethodDIN.ToolTip"))
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        Me.ToolTip1.SetToolTip(Me.Label14, resources.GetString("Label14.ToolTip"))
        '
        'cboSplineEXTTolFitOrDeviationRevised
        '
        resources.ApplyResources(Me.cboSplineEXTTolFitOrDeviationRevised, "cboSplineEXTTolFitOrDeviationRevised")
        Me.cboSplineEXTTolFitOrDeviationRevised.FormattingEnabled = True
        Me.cboSplineEXTTolFitOrDeviationRevised.Name = "cboSplineEXTTolFitOrDeviationRevised"
        Me.ToolTip1.SetToolTip(Me.cboSplineEXTTolFitOrDeviationRevised, resources.GetString("cboSplineEXTTolFitOrDeviationRevised.ToolTip"))
        '
        'cboSplineEXTTolClassOrGradeRevised
        '
        resources.ApplyResources(Me.cboSplineEXTTolClassOrGradeRevised, "cboSplineEXTTolClassOrGradeRevised")
        Me.cboSplineEXTTolClassOrGradeRevised.FormattingEnabled = True
        Me.cboSplineEXTTolClassOrGradeRevised.Name = "cboSplineEXTTolClassOrGradeRevised"
        Me.ToolTip1.SetToolTip(Me.cboSplineEXTTolClassOrGradeRevised, resources.GetString("cboSplineEXTTolClassOrGradeRevised.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.ToolTip1.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'lblEXTFitClass_Deviation
        '
        resources.ApplyResources(Me.lblEXTFitClass_Deviation, "lblEXTFitClass_Deviation")
        Me.lblEXTFitClass_Deviation.Name = "lblEXTFitClass_Deviation"
        Me.ToolTip1.SetToolTip(Me.lblEXTFitClass_Deviation, resources.GetString("lblEXTFitClass_Deviation.ToolTip"))
        '
        'lblEXTTolClass_TolGrade
        '
        resources.ApplyResources(Me.lblEXTTolClass_TolGrade, "lblEXTTolClass_TolGrade")
        Me.lblEXTTolClass_TolGrade.Name = "lblEXTTolClass_TolGrade"
        Me.ToolTip1.SetToolTip(Me.lblEXTTolClass_TolGrade, resources.GetString("lblEXTTolClass_TolGrade.ToolTip"))
        '
        'cboSplineEXTRootAndFitRevised
        '
        resources.ApplyResources(Me.cboSplineEXTRootAndFitRevised, "cboSplineEXTRootAndFitRevised")
        Me.cboSplineEXTRootAndFitRevised.FormattingEnabled = True
        Me.cboSplineEXTRootAndFitRevised.Name = "cboSplineEXTRootAndFitRevised"
        Me.ToolTip1.SetToolTip(Me.cboSplineEXTRootAndFitRevised, resources.GetString("cboSplineEXTRootAndFitRevised.ToolTip"))
        '
        'txtSplineEXTRootAndFit
        '
        resources.ApplyResources(Me.txtSplineEXTRootAndFit, "txtSplineEXTRootAndFit")
        Me.txtSplineEXTRootAndFit.Name = "txtSplineEXTRootAndFit"
        Me.txtSplineEXTRootAndFit.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTRootAndFit, resources.GetString("txtSplineEXTRootAndFit.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        Me.ToolTip1.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        Me.ToolTip1.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'txtSplineEXTToothThicknessRevised
        '
        resources.ApplyResources(Me.txtSplineEXTToothThicknessRevised, "txtSplineEXTToothThicknessRevised")
        Me.txtSplineEXTToothThicknessRevised.Name = "txtSplineEXTToothThicknessRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTToothThicknessRevised, resources.GetString("txtSplineEXTToothThicknessRevised.ToolTip"))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        Me.ToolTip1.SetToolTip(Me.Label7, resources.GetString("Label7.ToolTip"))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        Me.ToolTip1.SetToolTip(Me.Label8, resources.GetString("Label8.ToolTip"))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        Me.ToolTip1.SetToolTip(Me.Label9, resources.GetString("Label9.ToolTip"))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        Me.ToolTip1.SetToolTip(Me.Label10, resources.GetString("Label10.ToolTip"))
        '
        'txtSplineEXTPressureAngleRevised
        '
        resources.ApplyResources(Me.txtSplineEXTPressureAngleRevised, "txtSplineEXTPressureAngleRevised")
        Me.txtSplineEXTPressureAngleRevised.Name = "txtSplineEXTPressureAngleRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTPressureAngleRevised, resources.GetString("txtSplineEXTPressureAngleRevised.ToolTip"))
        '
        'txtSplineEXTPressureAngle
        '
        resources.ApplyResources(Me.txtSplineEXTPressureAngle, "txtSplineEXTPressureAngle")
        Me.txtSplineEXTPressureAngle.Name = "txtSplineEXTPressureAngle"
        Me.txtSplineEXTPressureAngle.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTPressureAngle, resources.GetString("txtSplineEXTPressureAngle.ToolTip"))
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        Me.ToolTip1.SetToolTip(Me.Label11, resources.GetString("Label11.ToolTip"))
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        Me.ToolTip1.SetToolTip(Me.Label12, resources.GetString("Label12.ToolTip"))
        '
        'cboSplineEXTTolFitOrDeviation
        '
        resources.ApplyResources(Me.cboSplineEXTTolFitOrDeviation, "cboSplineEXTTolFitOrDeviation")
        Me.cboSplineEXTTolFitOrDeviation.Name = "cboSplineEXTTolFitOrDeviation"
        Me.cboSplineEXTTolFitOrDeviation.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.cboSplineEXTTolFitOrDeviation, resources.GetString("cboSplineEXTTolFitOrDeviation.ToolTip"))
        '
        'cboSplineEXTStandardRevised
        '
        resources.ApplyResources(Me.cboSplineEXTStandardRevised, "cboSplineEXTStandardRevised")
        Me.cboSplineEXTStandardRevised.DropDownWidth = 200
        Me.cboSplineEXTStandardRevised.FormattingEnabled = True
        Me.cboSplineEXTStandardRevised.Name = "cboSplineEXTStandardRevised"
        Me.ToolTip1.SetToolTip(Me.cboSplineEXTStandardRevised, resources.GetString("cboSplineEXTStandardRevised.ToolTip"))
        '
        'nudSplineEXTNumberofTeethRevised
        '
        resources.ApplyResources(Me.nudSplineEXTNumberofTeethRevised, "nudSplineEXTNumberofTeethRevised")
        Me.nudSplineEXTNumberofTeethRevised.Name = "nudSplineEXTNumberofTeethRevised"
        Me.ToolTip1.SetToolTip(Me.nudSplineEXTNumberofTeethRevised, resources.GetString("nudSplineEXTNumberofTeethRevised.ToolTip"))
        '
        'cboSplineEXTTolClassOrGrade
        '
        resources.ApplyResources(Me.cboSplineEXTTolClassOrGrade, "cboSplineEXTTolClassOrGrade")
        Me.cboSplineEXTTolClassOrGrade.Name = "cboSplineEXTTolClassOrGrade"
        Me.cboSplineEXTTolClassOrGrade.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.cboSplineEXTTolClassOrGrade, resources.GetString("cboSplineEXTTolClassOrGrade.ToolTip"))
        '
        'txtSplineEXTStandard
        '
        resources.ApplyResources(Me.txtSplineEXTStandard, "txtSplineEXTStandard")
        Me.txtSplineEXTStandard.Name = "txtSplineEXTStandard"
        Me.txtSplineEXTStandard.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTStandard, resources.GetString("txtSplineEXTStandard.ToolTip"))
        '
        'txtSplineEXTToothThickness
        '
        resources.ApplyResources(Me.txtSplineEXTToothThickness, "txtSplineEXTToothThickness")
        Me.txtSplineEXTToothThickness.Name = "txtSplineEXTToothThickness"
        Me.txtSplineEXTToothThickness.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTToothThickness, resources.GetString("txtSplineEXTToothThickness.ToolTip"))
        '
        'txtSplineEXTModuleRevised
        '
        resources.ApplyResources(Me.txtSplineEXTModuleRevised, "txtSplineEXTModuleRevised")
        Me.txtSplineEXTModuleRevised.Name = "txtSplineEXTModuleRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTModuleRevised, resources.GetString("txtSplineEXTModuleRevised.ToolTip"))
        '
        'txtSplineEXTModule
        '
        resources.ApplyResources(Me.txtSplineEXTModule, "txtSplineEXTModule")
        Me.txtSplineEXTModule.Name = "txtSplineEXTModule"
        Me.txtSplineEXTModule.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTModule, resources.GetString("txtSplineEXTModule.ToolTip"))
        '
        'txtSplineEXTLengthRevised
        '
        resources.ApplyResources(Me.txtSplineEXTLengthRevised, "txtSplineEXTLengthRevised")
        Me.txtSplineEXTLengthRevised.Name = "txtSplineEXTLengthRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTLengthRevised, resources.GetString("txtSplineEXTLengthRevised.ToolTip"))
        '
        'txtSplineEXTLength
        '
        resources.ApplyResources(Me.txtSplineEXTLength, "txtSplineEXTLength")
        Me.txtSplineEXTLength.Name = "txtSplineEXTLength"
        Me.txtSplineEXTLength.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTLength, resources.GetString("txtSplineEXTLength.ToolTip"))
        '
        'txtSplineEXTNumberofTeeth
        '
        resources.ApplyResources(Me.txtSplineEXTNumberofTeeth, "txtSplineEXTNumberofTeeth")
        Me.txtSplineEXTNumberofTeeth.Name = "txtSplineEXTNumberofTeeth"
        Me.txtSplineEXTNumberofTeeth.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTNumberofTeeth, resources.GetString("txtSplineEXTNumberofTeeth.ToolTip"))
        '
        'txtSplineEXTDiametralPitchRevised
        '
        resources.ApplyResources(Me.txtSplineEXTDiametralPitchRevised, "txtSplineEXTDiametralPitchRevised")
        Me.txtSplineEXTDiametralPitchRevised.Name = "txtSplineEXTDiametralPitchRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTDiametralPitchRevised, resources.GetString("txtSplineEXTDiametralPitchRevised.ToolTip"))
        '
        'txtSplineEXTDiametralPitch
        '
        resources.ApplyResources(Me.txtSplineEXTDiametralPitch, "txtSplineEXTDiametralPitch")
        Me.txtSplineEXTDiametralPitch.Name = "txtSplineEXTDiametralPitch"
        Me.txtSplineEXTDiametralPitch.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTDiametralPitch, resources.GetString("txtSplineEXTDiametralPitch.ToolTip"))
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        Me.ToolTip1.SetToolTip(Me.Label13, resources.GetString("Label13.ToolTip"))
        '
        'txtSplineEXTActivePart
        '
        resources.ApplyResources(Me.txtSplineEXTActivePart, "txtSplineEXTActivePart")
        Me.txtSplineEXTActivePart.Name = "txtSplineEXTActivePart"
        Me.txtSplineEXTActivePart.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineEXTActivePart, resources.GetString("txtSplineEXTActivePart.ToolTip"))
        '
        'tabSplineINT
        '
        resources.ApplyResources(Me.tabSplineINT, "tabSplineINT")
        Me.tabSplineINT.Controls.Add(Me.GroupBox2)
        Me.tabSplineINT.Controls.Add(Me.Label29)
        Me.tabSplineINT.Controls.Add(Me.txtSplineINTActivePart)
        Me.tabSplineINT.Name = "tabSplineINT"
        Me.ToolTip1.SetToolTip(Me.tabSplineINT, resources.GetString("tabSplineINT.ToolTip"))
        Me.tabSplineINT.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.Label53)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTDiameterMinorMinimumRevised)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTDiameterMinorMinimum)
        Me.GroupBox2.Controls.Add(Me.Label54)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTDiameterMinorMaximumRevised)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTDiameterMinorMaximum)
        Me.GroupBox2.Controls.Add(Me.Label55)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTDiameterMajorMinimumRevised)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTDiameterMajorMinimum)
        Me.GroupBox2.Controls.Add(Me.Label56)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTDiameterMajorMaximumRevised)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTDiameterMajorMaximum)
        Me.GroupBox2.Controls.Add(Me.Label52)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTSpaceWidthEffectiveMaximumRevised)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTSpaceWidthEffectiveMaximum)
        Me.GroupBox2.Controls.Add(Me.Label51)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTSpaceWidthEffectiveMinimumRevised)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTSpaceWidthEffectiveMinimum)
        Me.GroupBox2.Controls.Add(Me.Label50)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTSpaceWidthActualMaximumRevised)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTSpaceWidthActualMaximum)
        Me.GroupBox2.Controls.Add(Me.Label49)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTSpaceWidthActualMinimumRevised)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTSpaceWidthActualMinimum)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTBlankDiameterRevised)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTBlankDiameter)
        Me.GroupBox2.Controls.Add(Me.cboSplineINTManufacturingMethodDINRevised)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTManufacturingMethodDIN)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.cboSplineINTTolFitOrDeviationRevised)
        Me.GroupBox2.Controls.Add(Me.cboSplineINTTolClassOrGradeRevised)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.lblINTFitClass_Deviation)
        Me.GroupBox2.Controls.Add(Me.lblINTTolClass_TolGrade)
        Me.GroupBox2.Controls.Add(Me.cboSplineINTRootAndFitRevised)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTRootAndFit)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTToothThicknessRevised)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTPressureAngleRevised)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTPressureAngle)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTTolFitOrDeviation)
        Me.GroupBox2.Controls.Add(Me.cboSplineINTStandardRevised)
        Me.GroupBox2.Controls.Add(Me.nudSplineINTNumberofTeethRevised)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTTolClassOrGrade)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTStandard)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTToothThickness)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTModuleRevised)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTModule)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTLengthRevised)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTLength)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTNumberofTeeth)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTDiametralPitchRevised)
        Me.GroupBox2.Controls.Add(Me.txtSplineINTDiametralPitch)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox2, resources.GetString("GroupBox2.ToolTip"))
        '
        'Label53
        '
        resources.ApplyResources(Me.Label53, "Label53")
        Me.Label53.Name = "Label53"
        Me.ToolTip1.SetToolTip(Me.Label53, resources.GetString("Label53.ToolTip"))
        '
        'txtSplineINTDiameterMinorMinimumRevised
        '
        resources.ApplyResources(Me.txtSplineINTDiameterMinorMinimumRevised, "txtSplineINTDiameterMinorMinimumRevised")
        Me.txtSplineINTDiameterMinorMinimumRevised.Name = "txtSplineINTDiameterMinorMinimumRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineINTDiameterMinorMinimumRevised, resources.GetString("txtSplineINTDiameterMinorMinimumRevised.ToolTip"))
        '
        'txtSplineINTDiameterMinorMinimum
        '
        resources.ApplyResources(Me.txtSplineINTDiameterMinorMinimum, "txtSplineINTDiameterMinorMinimum")
        Me.txtSplineINTDiameterMinorMinimum.Name = "txtSplineINTDiameterMinorMinimum"
        Me.txtSplineINTDiameterMinorMinimum.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTDiameterMinorMinimum, resources.GetString("txtSplineINTDiameterMinorMinimum.ToolTip"))
        '
        'Label54
        '
        resources.ApplyResources(Me.Label54, "Label54")
        Me.Label54.Name = "Label54"
        Me.ToolTip1.SetToolTip(Me.Label54, resources.GetString("Label54.ToolTip"))
        '
        'txtSplineINTDiameterMinorMaximumRevised
        '
        resources.ApplyResources(Me.txtSplineINTDiameterMinorMaximumRevised, "txtSplineINTDiameterMinorMaximumRevised")
        Me.txtSplineINTDiameterMinorMaximumRevised.Name = "txtSplineINTDiameterMinorMaximumRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineINTDiameterMinorMaximumRevised, resources.GetString("txtSplineINTDiameterMinorMaximumRevised.ToolTip"))
        '
        'txtSplineINTDiameterMinorMaximum
        '
        resources.ApplyResources(Me.txtSplineINTDiameterMinorMaximum, "txtSplineINTDiameterMinorMaximum")
        Me.txtSplineINTDiameterMinorMaximum.Name = "txtSplineINTDiameterMinorMaximum"
        Me.txtSplineINTDiameterMinorMaximum.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTDiameterMinorMaximum, resources.GetString("txtSplineINTDiameterMinorMaximum.ToolTip"))
        '
        'Label55
        '
        resources.ApplyResources(Me.Label55, "Label55")
        Me.Label55.Name = "Label55"
        Me.ToolTip1.SetToolTip(Me.Label55, resources.GetString("Label55.ToolTip"))
        '
        'txtSplineINTDiameterMajorMinimumRevised
        '
        resources.ApplyResources(Me.txtSplineINTDiameterMajorMinimumRevised, "txtSplineINTDiameterMajorMinimumRevised")
        Me.txtSplineINTDiameterMajorMinimumRevised.Name = "txtSplineINTDiameterMajorMinimumRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineINTDiameterMajorMinimumRevised, resources.GetString("txtSplineINTDiameterMajorMinimumRevised.ToolTip"))
        '
        'txtSplineINTDiameterMajorMinimum
        '
        resources.ApplyResources(Me.txtSplineINTDiameterMajorMinimum, "txtSplineINTDiameterMajorMinimum")
        Me.txtSplineINTDiameterMajorMinimum.Name = "txtSplineINTDiameterMajorMinimum"
        Me.txtSplineINTDiameterMajorMinimum.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTDiameterMajorMinimum, resources.GetString("txtSplineINTDiameterMajorMinimum.ToolTip"))
        '
        'Label56
        '
        resources.ApplyResources(Me.Label56, "Label56")
        Me.Label56.Name = "Label56"
        Me.ToolTip1.SetToolTip(Me.Label56, resources.GetString("Label56.ToolTip"))
        '
        'txtSplineINTDiameterMajorMaximumRevised
        '
        resources.ApplyResources(Me.txtSplineINTDiameterMajorMaximumRevised, "txtSplineINTDiameterMajorMaximumRevised")
        Me.txtSplineINTDiameterMajorMaximumRevised.Name = "txtSplineINTDiameterMajorMaximumRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineINTDiameterMajorMaximumRevised, resources.GetString("txtSplineINTDiameterMajorMaximumRevised.ToolTip"))
        '
        'txtSplineINTDiameterMajorMaximum
        '
        resources.ApplyResources(Me.txtSplineINTDiameterMajorMaximum, "txtSplineINTDiameterMajorMaximum")
        Me.txtSplineINTDiameterMajorMaximum.Name = "txtSplineINTDiameterMajorMaximum"
        Me.txtSplineINTDiameterMajorMaximum.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTDiameterMajorMaximum, resources.GetString("txtSplineINTDiameterMajorMaximum.ToolTip"))
        '
        'Label52
        '
        resources.ApplyResources(Me.Label52, "Label52")
        Me.Label52.Name = "Label52"
        Me.ToolTip1.SetToolTip(Me.Label52, resources.GetString("Label52.ToolTip"))
        '
        'txtSplineINTSpaceWidthEffectiveMaximumRevised
        '
        resources.ApplyResources(Me.txtSplineINTSpaceWidthEffectiveMaximumRevised, "txtSplineINTSpaceWidthEffectiveMaximumRevised")
        Me.txtSplineINTSpaceWidthEffectiveMaximumRevised.Name = "txtSplineINTSpaceWidthEffectiveMaximumRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineINTSpaceWidthEffectiveMaximumRevised, resources.GetString("txtSplineINTSpaceWidthEffectiveMaximumRevised.ToolTip"))
        '
        'txtSplineINTSpaceWidthEffectiveMaximum
        '
        resources.ApplyResources(Me.txtSplineINTSpaceWidthEffectiveMaximum, "txtSplineINTSpaceWidthEffectiveMaximum")
        Me.txtSplineINTSpaceWidthEffectiveMaximum.Name = "txtSplineINTSpaceWidthEffectiveMaximum"
        Me.txtSplineINTSpaceWidthEffectiveMaximum.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTSpaceWidthEffectiveMaximum, resources.GetString("txtSplineINTSpaceWidthEffectiveMaximum.ToolTip"))
        '
        'Label51
        '
        resources.ApplyResources(Me.Label51, "Label51")
        Me.Label51.Name = "Label51"
        Me.ToolTip1.SetToolTip(Me.Label51, resources.GetString("Label51.ToolTip"))
        '
        'txtSplineINTSpaceWidthEffectiveMinimumRevised
        '
        resources.ApplyResources(Me.txtSplineINTSpaceWidthEffectiveMinimumRevised, "txtSplineINTSpaceWidthEffectiveMinimumRevised")
        Me.txtSplineINTSpaceWidthEffectiveMinimumRevised.Name = "txtSplineINTSpaceWidthEffectiveMinimumRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineINTSpaceWidthEffectiveMinimumRevised, resources.GetString("txtSplineINTSpaceWidthEffectiveMinimumRevised.ToolTip"))
        '
        'txtSplineINTSpaceWidthEffectiveMinimum
        '
        resources.ApplyResources(Me.txtSplineINTSpaceWidthEffectiveMinimum, "txtSplineINTSpaceWidthEffectiveMinimum")
        Me.txtSplineINTSpaceWidthEffectiveMinimum.Name = "txtSplineINTSpaceWidthEffectiveMinimum"
        Me.txtSplineINTSpaceWidthEffectiveMinimum.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTSpaceWidthEffectiveMinimum, resources.GetString("txtSplineINTSpaceWidthEffectiveMinimum.ToolTip"))
        '
        'Label50
        '
        resources.ApplyResources(Me.Label50, "Label50")
        Me.Label50.Name = "Label50"
        Me.ToolTip1.SetToolTip(Me.Label50, resources.GetString("Label50.ToolTip"))
        '
        'txtSplineINTSpaceWidthActualMaximumRevised
        '
        resources.ApplyResources(Me.txtSplineINTSpaceWidthActualMaximumRevised, "txtSplineINTSpaceWidthActualMaximumRevised")
        Me.txtSplineINTSpaceWidthActualMaximumRevised.Name = "txtSplineINTSpaceWidthActualMaximumRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineINTSpaceWidthActualMaximumRevised, resources.GetString("txtSplineINTSpaceWidthActualMaximumRevised.ToolTip"))
        '
        'txtSplineINTSpaceWidthActualMaximum
        '
        resources.ApplyResources(Me.txtSplineINTSpaceWidthActualMaximum, "txtSplineINTSpaceWidthActualMaximum")
        Me.txtSplineINTSpaceWidthActualMaximum.Name = "txtSplineINTSpaceWidthActualMaximum"
        Me.txtSplineINTSpaceWidthActualMaximum.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTSpaceWidthActualMaximum, resources.GetString("txtSplineINTSpaceWidthActualMaximum.ToolTip"))
        '
        'Label49
        '
        resources.ApplyResources(Me.Label49, "Label49")
        Me.Label49.Name = "Label49"
        Me.ToolTip1.SetToolTip(Me.Label49, resources.GetString("Label49.ToolTip"))
        '
        'txtSplineINTSpaceWidthActualMinimumRevised
        '
        resources.ApplyResources(Me.txtSplineINTSpaceWidthActualMinimumRevised, "txtSplineINTSpaceWidthActualMinimumRevised")
        Me.txtSplineINTSpaceWidthActualMinimumRevised.Name = "txtSplineINTSpaceWidthActualMinimumRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineINTSpaceWidthActualMinimumRevised, resources.GetString("txtSplineINTSpaceWidthActualMinimumRevised.ToolTip"))
        '
        'txtSplineINTSpaceWidthActualMinimum
        '
        resources.ApplyResources(Me.txtSplineINTSpaceWidthActualMinimum, "txtSplineINTSpaceWidthActualMinimum")
        Me.txtSplineINTSpaceWidthActualMinimum.Name = "txtSplineINTSpaceWidthActualMinimum"
        Me.txtSplineINTSpaceWidthActualMinimum.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTSpaceWidthActualMinimum, resources.GetString("txtSplineINTSpaceWidthActualMinimum.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.ToolTip1.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'txtSplineINTBlankDiameterRevised
        '
        resources.ApplyResources(Me.txtSplineINTBlankDiameterRevised, "txtSplineINTBlankDiameterRevised")
        Me.txtSplineINTBlankDiameterRevised.Name = "txtSplineINTBlankDiameterRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineINTBlankDiameterRevised, resources.GetString("txtSplineINTBlankDiameterRevised.ToolTip"))
        '
        'txtSplineINTBlankDiameter
        '
        resources.ApplyResources(Me.txtSplineINTBlankDiameter, "txtSplineINTBlankDiameter")
        Me.txtSplineINTBlankDiameter.Name = "txtSplineINTBlankDiameter"
        Me.txtSplineINTBlankDiameter.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTBlankDiameter, resources.GetString("txtSplineINTBlankDiameter.ToolTip"))
        '
        'cboSplineINTManufacturingMethodDINRevised
        '
        resources.ApplyResources(Me.cboSplineINTManufacturingMethodDINRevised, "cboSplineINTManufacturingMethodDINRevised")
        Me.cboSplineINTManufacturingMethodDINRevised.FormattingEnabled = True
        Me.cboSplineINTManufacturingMethodDINRevised.Name = "cboSplineINTManufacturingMethodDINRevised"
        Me.ToolTip1.SetToolTip(Me.cboSplineINTManufacturingMethodDINRevised, resources.GetString("cboSplineINTManufacturingMethodDINRevised.ToolTip"))
        '
        'txtSplineINTManufacturingMethodDIN
        '
        resources.ApplyResources(Me.txtSplineINTManufacturingMethodDIN, "txtSplineINTManufacturingMethodDIN")
        Me.txtSplineINTManufacturingMethodDIN.Name = "txtSplineINTManufacturingMethodDIN"
        Me.txtSplineINTManufacturingMethodDIN.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTManufacturingMethodDIN, resources.GetString("txtSplineINTManufacturingMethodDIN.ToolTip"))
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        Me.ToolTip1.SetToolTip(Me.Label16, resources.GetString("Label16.ToolTip"))
        '
        'cboSplineINTTolFitOrDeviationRevised
        '
        resources.ApplyResources(Me.cboSplineINTTolFitOrDeviationRevised, "cboSplineINTTolFitOrDeviationRevised")
        Me.cboSplineINTTolFitOrDeviationRevised.FormattingEnabled = True
        Me.cboSplineINTTolFitOrDeviationRevised.Name = "cboSplineINTTolFitOrDeviationRevised"
        Me.ToolTip1.SetToolTip(Me.cboSplineINTTolFitOrDeviationRevised, resources.GetString("cboSplineINTTolFitOrDeviationRevised.ToolTip"))
        '
        'cboSplineINTTolClassOrGradeRevised
        '
        resources.ApplyResources(Me.cboSplineINTTolClassOrGradeRevised, "cboSplineINTTolClassOrGradeRevised")
        Me.cboSplineINTTolClassOrGradeRevised.FormattingEnabled = True
        Me.cboSplineINTTolClassOrGradeRevised.Name = "cboSplineINTTolClassOrGradeRevised"
        Me.ToolTip1.SetToolTip(Me.cboSplineINTTolClassOrGradeRevised, resources.GetString("cboSplineINTTolClassOrGradeRevised.ToolTip"))
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        Me.ToolTip1.SetToolTip(Me.Label17, resources.GetString("Label17.ToolTip"))
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        Me.ToolTip1.SetToolTip(Me.Label18, resources.GetString("Label18.ToolTip"))
        '
        'lblINTFitClass_Deviation
        '
        resources.ApplyResources(Me.lblINTFitClass_Deviation, "lblINTFitClass_Deviation")
        Me.lblINTFitClass_Deviation.Name = "lblINTFitClass_Deviation"
        Me.ToolTip1.SetToolTip(Me.lblINTFitClass_Deviation, resources.GetString("lblINTFitClass_Deviation.ToolTip"))
        '
        'lblINTTolClass_TolGrade
        '
        resources.ApplyResources(Me.lblINTTolClass_TolGrade, "lblINTTolClass_TolGrade")
        Me.lblINTTolClass_TolGrade.Name = "lblINTTolClass_TolGrade"
        Me.ToolTip1.SetToolTip(Me.lblINTTolClass_TolGrade, resources.GetString("lblINTTolClass_TolGrade.ToolTip"))
        '
        'cboSplineINTRootAndFitRevised
        '
        resources.ApplyResources(Me.cboSplineINTRootAndFitRevised, "cboSplineINTRootAndFitRevised")
        Me.cboSplineINTRootAndFitRevised.FormattingEnabled = True
        Me.cboSplineINTRootAndFitRevised.Name = "cboSplineINTRootAndFitRevised"
        Me.ToolTip1.SetToolTip(Me.cboSplineINTRootAndFitRevised, resources.GetString("cboSplineINTRootAndFitRevised.ToolTip"))
        '
        'txtSplineINTRootAndFit
        '
        resources.ApplyResources(Me.txtSplineINTRootAndFit, "txtSplineINTRootAndFit")
        Me.txtSplineINTRootAndFit.Name = "txtSplineINTRootAndFit"
        Me.txtSplineINTRootAndFit.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTRootAndFit, resources.GetString("txtSplineINTRootAndFit.ToolTip"))
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        Me.ToolTip1.SetToolTip(Me.Label21, resources.GetString("Label21.ToolTip"))
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        Me.ToolTip1.SetToolTip(Me.Label22, resources.GetString("Label22.ToolTip"))
        '
        'txtSplineINTToothThicknessRevised
        '
        resources.ApplyResources(Me.txtSplineINTToothThicknessRevised, "txtSplineINTToothThicknessRevised")
        Me.txtSplineINTToothThicknessRevised.Name = "txtSplineINTToothThicknessRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineINTToothThicknessRevised, resources.GetString("txtSplineINTToothThicknessRevised.ToolTip"))
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        Me.ToolTip1.SetToolTip(Me.Label23, resources.GetString("Label23.ToolTip"))
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        Me.ToolTip1.SetToolTip(Me.Label24, resources.GetString("Label24.ToolTip"))
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        Me.ToolTip1.SetToolTip(Me.Label25, resources.GetString("Label25.ToolTip"))
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        Me.ToolTip1.SetToolTip(Me.Label26, resources.GetString("Label26.ToolTip"))
        '
        'txtSplineINTPressureAngleRevised
        '
        resources.ApplyResources(Me.txtSplineINTPressureAngleRevised, "txtSplineINTPressureAngleRevised")
        Me.txtSplineINTPressureAngleRevised.Name = "txtSplineINTPressureAngleRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineINTPressureAngleRevised, resources.GetString("txtSplineINTPressureAngleRevised.ToolTip"))
        '
        'txtSplineINTPressureAngle
        '
        resources.ApplyResources(Me.txtSplineINTPressureAngle, "txtSplineINTPressureAngle")
        Me.txtSplineINTPressureAngle.Name = "txtSplineINTPressureAngle"
        Me.txtSplineINTPressureAngle.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTPressureAngle, resources.GetString("txtSplineINTPressureAngle.ToolTip"))
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        Me.ToolTip1.SetToolTip(Me.Label27, resources.GetString("Label27.ToolTip"))
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        Me.ToolTip1.SetToolTip(Me.Label28, resources.GetString("Label28.ToolTip"))
        '
        'txtSplineINTTolFitOrDeviation
        '
        resources.ApplyResources(Me.txtSplineINTTolFitOrDeviation, "txtSplineINTTolFitOrDeviation")
        Me.txtSplineINTTolFitOrDeviation.Name = "txtSplineINTTolFitOrDeviation"
        Me.txtSplineINTTolFitOrDeviation.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTTolFitOrDeviation, resources.GetString("txtSplineINTTolFitOrDeviation.ToolTip"))
        '
        'cboSplineINTStandardRevised
        '
        resources.ApplyResources(Me.cboSplineINTStandardRevised, "cboSplineINTStandardRevised")
        Me.cboSplineINTStandardRevised.DropDownWidth = 200
        Me.cboSplineINTStandardRevised.FormattingEnabled = True
        Me.cboSplineINTStandardRevised.Name = "cboSplineINTStandardRevised"
        Me.ToolTip1.SetToolTip(Me.cboSplineINTStandardRevised, resources.GetString("cboSplineINTStandardRevised.ToolTip"))
        '
        'nudSplineINTNumberofTeethRevised
        '
        resources.ApplyResources(Me.nudSplineINTNumberofTeethRevised, "nudSplineINTNumberofTeethRevised")
        Me.nudSplineINTNumberofTeethRevised.Name = "nudSplineINTNumberofTeethRevised"
        Me.ToolTip1.SetToolTip(Me.nudSplineINTNumberofTeethRevised, resources.GetString("nudSplineINTNumberofTeethRevised.ToolTip"))
        '
        'txtSplineINTTolClassOrGrade
        '
        resources.ApplyResources(Me.txtSplineINTTolClassOrGrade, "txtSplineINTTolClassOrGrade")
        Me.txtSplineINTTolClassOrGrade.Name = "txtSplineINTTolClassOrGrade"
        Me.txtSplineINTTolClassOrGrade.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTTolClassOrGrade, resources.GetString("txtSplineINTTolClassOrGrade.ToolTip"))
        '
        'txtSplineINTStandard
        '
        resources.ApplyResources(Me.txtSplineINTStandard, "txtSplineINTStandard")
        Me.txtSplineINTStandard.Name = "txtSplineINTStandard"
        Me.txtSplineINTStandard.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTStandard, resources.GetString("txtSplineINTStandard.ToolTip"))
        '
        'txtSplineINTToothThickness
        '
        resources.ApplyResources(Me.txtSplineINTToothThickness, "txtSplineINTToothThickness")
        Me.txtSplineINTToothThickness.Name = "txtSplineINTToothThickness"
        Me.txtSplineINTToothThickness.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTToothThickness, resources.GetString("txtSplineINTToothThickness.ToolTip"))
        '
        'txtSplineINTModuleRevised
        '
        resources.ApplyResources(Me.txtSplineINTModuleRevised, "txtSplineINTModuleRevised")
        Me.txtSplineINTModuleRevised.Name = "txtSplineINTModuleRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineINTModuleRevised, resources.GetString("txtSplineINTModuleRevised.ToolTip"))
        '
        'txtSplineINTModule
        '
        resources.ApplyResources(Me.txtSplineINTModule, "txtSplineINTModule")
        Me.txtSplineINTModule.Name = "txtSplineINTModule"
        Me.txtSplineINTModule.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTModule, resources.GetString("txtSplineINTModule.ToolTip"))
        '
        'txtSplineINTLengthRevised
        '
        resources.ApplyResources(Me.txtSplineINTLengthRevised, "txtSplineINTLengthRevised")
        Me.txtSplineINTLengthRevised.Name = "txtSplineINTLengthRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineINTLengthRevised, resources.GetString("txtSplineINTLengthRevised.ToolTip"))
        '
        'txtSplineINTLength
        '
        resources.ApplyResources(Me.txtSplineINTLength, "txtSplineINTLength")
        Me.txtSplineINTLength.Name = "txtSplineINTLength"
        Me.txtSplineINTLength.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTLength, resources.GetString("txtSplineINTLength.ToolTip"))
        '
        'txtSplineINTNumberofTeeth
        '
        resources.ApplyResources(Me.txtSplineINTNumberofTeeth, "txtSplineINTNumberofTeeth")
        Me.txtSplineINTNumberofTeeth.Name = "txtSplineINTNumberofTeeth"
        Me.txtSplineINTNumberofTeeth.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTNumberofTeeth, resources.GetString("txtSplineINTNumberofTeeth.ToolTip"))
        '
        'txtSplineINTDiametralPitchRevised
        '
        resources.ApplyResources(Me.txtSplineINTDiametralPitchRevised, "txtSplineINTDiametralPitchRevised")
        Me.txtSplineINTDiametralPitchRevised.Name = "txtSplineINTDiametralPitchRevised"
        Me.ToolTip1.SetToolTip(Me.txtSplineINTDiametralPitchRevised, resources.GetString("txtSplineINTDiametralPitchRevised.ToolTip"))
        '
        'txtSplineINTDiametralPitch
        '
        resources.ApplyResources(Me.txtSplineINTDiametralPitch, "txtSplineINTDiametralPitch")
        Me.txtSplineINTDiametralPitch.Name = "txtSplineINTDiametralPitch"
        Me.txtSplineINTDiametralPitch.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTDiametralPitch, resources.GetString("txtSplineINTDiametralPitch.ToolTip"))
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.Name = "Label29"
        Me.ToolTip1.SetToolTip(Me.Label29, resources.GetString("Label29.ToolTip"))
        '
        'txtSplineINTActivePart
        '
        resources.ApplyResources(Me.txtSplineINTActivePart, "txtSplineINTActivePart")
        Me.txtSplineINTActivePart.Name = "txtSplineINTActivePart"
        Me.txtSplineINTActivePart.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtSplineINTActivePart, resources.GetString("txtSplineINTActivePart.ToolTip"))
        '
        'btnSpurLink
        '
        resources.ApplyResources(Me.btnSpurLink, "btnSpurLink")
        Me.btnSpurLink.Name = "btnSpurLink"
        Me.ToolTip1.SetToolTip(Me.btnSpurLink, resources.GetString("btnSpurLink.ToolTip"))
        Me.btnSpurLink.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.ToolTip1.SetToolTip(Me.btnClose, resources.GetString("btnClose.ToolTip"))
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnUpdateAll
        '
        resources.ApplyResources(Me.btnUpdateAll, "btnUpdateAll")
        Me.btnUpdateAll.Name = "btnUpdateAll"
        Me.ToolTip1.SetToolTip(Me.btnUpdateAll, resources.GetString("btnUpdateAll.ToolTip"))
        Me.btnUpdateAll.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.btnSpurLink)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Controls.Add(Me.btnUpdateAll)
        Me.Panel1.Name = "Panel1"
        Me.ToolTip1.SetToolTip(Me.Panel1, resources.GetString("Panel1.ToolTip"))
        '
        'frmCadEditModelsGTX
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tabEdit)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmCadEditModelsGTX"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.tabEdit.ResumeLayout(False)
        Me.tabSpur.ResumeLayout(False)
        Me.tabSpur.PerformLayout()
        Me.boxFeaturestoEdit.ResumeLayout(False)
        Me.boxFeaturestoEdit.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.nudSpurNumberofTeethRevised, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabBevel.ResumeLayout(False)
        Me.tabBevel.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.nudBevelTeethMateRevised, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBevelTeethMeRevised, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSplineEXT.ResumeLayout(False)
        Me.tabSplineEXT.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudSplineEXTNumberofTeethRevised, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSplineINT.ResumeLayout(False)
        Me.tabSplineINT.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.nudSplineINTNumberofTeethRevised, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
