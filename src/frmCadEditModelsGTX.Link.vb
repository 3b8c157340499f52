Partial Public Class frmCadEditModelsGTX

    ''' <summary>The tab of the linked part's kind, which Update All writes.</summary>
    Private intLinkedTab As Integer

    ''' <summary>
    ''' Links the form to the part open in CAD: keeps the application and the active document, reads
    ''' the gear data the part carries by its ProductType (where it has none, a legacy spline's file
    ''' properties by its length key, else a legacy spur's) into the gear of that kind's tab, and shows
    ''' the tab with its active part, current and Revised boxes. Without CAD or an open part it says so and leaves the gears as they are; on a
    ''' part without gear data of the tabs' kinds it says so and keeps the previous link.
    ''' </summary>
    Private Sub LinkToCAD()
        Dim objLinked As SldWorks.ModelDoc2 = objCadPart
        objCAD = CadRoutines.GetCAD()
        objCadPart = If(objCAD Is Nothing, Nothing, objCAD.IActiveDoc2)
        objCadDOC = objCadPart
        If objCadPart Is Nothing Then
            MessageBox.Show("Open the CAD part to revise first.", "GearTrax", MessageBoxButtons.OK)
            Return
        End If
        Dim strType As String = CStr(objCadPart.ConfigurationManager.ActiveConfiguration.CustomPropertyManager.Get("ProductType"))
        Dim blnNoProductType As Boolean = strType = ""
        If blnNoProductType Then strType = {"SplineExternal", "SplineInternal"}.FirstOrDefault(Function(t) CadRoutines.RetStrCustomInfo(False, Mid(t, 7) & " Spline Length", objCadPart) <> "") & ""
        Dim strTeeth As String = If(CadRoutines.RetStrCustomInfo(False, "Type", objCadPart) = "Gear", "Gear Number of Teeth", "Pinion Number of Teeth")
        Dim intTeeth As Integer = Val(CadRoutines.RetStrCustomInfo(False, strTeeth, objCadPart))
        If Not dicPartKeys.ContainsKey(strType) OrElse strType = "" AndAlso intTeeth = 0 Then
            MessageBox.Show("The active CAD part carries no gear data to revise.", "GearTrax", MessageBoxButtons.OK)
            objCadPart = objLinked : objCadDOC = objLinked
            Return
        End If
        blnLegacy = blnNoProductType
        intLinkedTab = Math.Max(0, Array.IndexOf({"Spur/Helical", "Bevel", "SplineExternal", "SplineInternal"}, strType))
        ' A legacy spline is read into a new spline, as a new window holds it: in the diametral standard its keys were written in.
        If blnLegacy AndAlso intLinkedTab = 2 Then mySplineEXT = New SplineExternal("mySplineEXT")
        If blnLegacy AndAlso intLinkedTab = 3 Then mySplineINT = New SplineInternal("mySplineINT")
        Dim objGear As Object = GearOfTab(intLinkedTab)
        If strType = "" Then
            mySpurRevising.intNumberOfTeeth = intTeeth
            mySpurRevising.dblHelicalAngle = Val(RetStrCustomInfo("Helical Angle - Ref"))
            If Val(RetStrCustomInfo("Diametral Pitch")) > 0 Then mySpurRevising.dblDiametralPitch = Val(RetStrCustomInfo("Diametral Pitch"))
            If Val(RetStrCustomInfo("Pressure Angle")) > 0 Then ConvertGearTraxFile.SetPressureAngle(mySpurRevising, Val(RetStrCustomInfo("Pressure Angle")))
        ElseIf Not blnLegacy Then
            objGear.Units = If(RetStrCustomInfo("Units").Trim = "mm", ciUnits.Metric, ciUnits.Inches)
            strName = RetStrCustomInfo("Name") : strInternalIDEdit = RetStrCustomInfo("InternalID")
        End If
        ' First each key the part holds that names a value of the gear (a bevel's "mg" keys its mate's),
        ' in the part's order, then the keys of dicPartKeys; a value the gear shows already is left.
        Dim arrHeld() As Object = If(blnLegacy, {}, objCadPart.ConfigurationManager.ActiveConfiguration.CustomPropertyManager.GetNames())
        For Each strKey As String In arrHeld.Select(Function(k) k & "=" & If(intLinkedTab = 1 AndAlso k.StartsWith("mg"), "MateBevel." & Mid(k, 3), k).Replace(" ", "_")).Concat(dicPartKeys(strType))
            Dim arrKey() As String = (strKey & "=" & strKey.Replace(" ", "_")).Split("="c)
            Dim obj As Object = Nothing
            Dim pi = GearProperty(objGear, arrKey(1), obj)
            If pi IsNot Nothing AndAlso pi.CanWrite AndAlso RetStrCustomInfo(arrKey(0)) <> "" AndAlso RetStrCustomInfo(arrKey(0)) <> Convert.ToString(pi.GetValue(obj)) Then SetGearValue(objGear, arrKey(1), RetStrCustomInfo(arrKey(0)))
        Next
        RecalculateALL_Edit()
        tabEdit.SelectedIndex = intLinkedTab
        tabEdit.SelectedTab.Controls.OfType(Of TextBox).First(Function(t) t.Name.EndsWith("ActivePart")).Text = CStr(objCadPart.GetTitle())
        ShowLinkedGear()
    End Sub

    ''' <summary>
    ''' Each Revised combo lists the choices of its property (Tolerance_Grade the DIN grades the main
    ''' screen offers) and a box of a value the gear derives is read-only; the linked tab's current and
    ''' Revised boxes show its gear.
    ''' </summary>
    Private Sub ShowLinkedGear()
        For Each kv In dicRevised
            Dim c As Control = Controls.Find(kv.Key, True).First
            Dim intTab As Integer = tabEdit.TabPages.IndexOf(CType(c.Parent.Parent, TabPage))
            Dim obj As Object = Nothing
            Dim pi = GearProperty(GearOfTab(intTab), kv.Value, obj)
            If TypeOf c Is ComboBox Then
                CType(c, ComboBox).Items.Clear()
                If pi.PropertyType.IsEnum Then CType(c, ComboBox).Items.AddRange([Enum].GetNames(pi.PropertyType))
                If pi.Name = "Tolerance_Grade" Then CType(c, ComboBox).Items.AddRange(Enumerable.Range(4, 9).Select(Function(i) CObj(CStr(i))).ToArray)
            ElseIf TypeOf c Is TextBox AndAlso Not pi.CanWrite Then
                CType(c, TextBox).ReadOnly = True
            End If
            If intTab <> intLinkedTab Then Continue For
            CurrentBox(c).Text = Convert.ToString(pi.GetValue(obj))
            c.Text = CurrentBox(c).Text
            If TypeOf c Is NumericUpDown Then
                With CType(c, NumericUpDown) : .Maximum = Math.Max(.Maximum, Val(c.Text)) : .Value = Val(c.Text) : End With
            End If
        Next
    End Sub

    ''' <summary>The gear a tab revises: spur, bevel (with its mate), external spline, internal spline.</summary>
    Private Function GearOfTab(ByVal intTab As Integer) As Object
        Return {mySpurRevising, myBevelEdit01, mySplineEXT, mySplineINT}(intTab)
    End Function

    ''' <summary>
    ''' The property of the tab's gear a name stands for, and in obj the object it belongs to: the
    ''' mate's for "MateBevel."; of a spline's "ANSI|DIN|JIS" names, the one of its standard.
    ''' </summary>
    Private Function GearProperty(ByVal objGear As Object, ByVal strProperty As String, ByRef obj As Object) As Reflection.PropertyInfo
        obj = If(strProperty.StartsWith("MateBevel."), objGear.MateBevel, objGear)
        Dim arrNames() As String = strProperty.Replace("MateBevel.", "").Split("|"c)
        Dim intName As Integer = 0
        If arrNames.Length > 1 Then
            Select Case objGear.Standard
                Case SplineInherit.InternationalStandard.DIN_5480, SplineInherit.InternationalStandard.DIN_5482 : intName = 1
                Case SplineInherit.InternationalStandard.JIS_B_1603 : intName = 2
            End Select
        End If
        Return obj.GetType.GetProperty(arrNames(intName), Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
    End Function

    ''' <summary>
    ''' Sets a property of the tab's gear from text; a number of 0 and a name its list lacks are left out
    ''' ("Left Hand" is Left_Hand, a number one of its values). A bevel's shaft angle is the pair's.
    ''' </summary>
    Private Sub SetGearValue(ByVal objGear As Object, ByVal strProperty As String, ByVal strValue As String)
        Dim obj As Object = Nothing
        Dim pi = GearProperty(objGear, strProperty, obj)
        If pi.PropertyType Is GetType(String) Then
            pi.SetValue(obj, strValue)
        ElseIf pi.PropertyType.IsEnum Then
            strValue = strValue.Replace(" ", "_")
            If [Enum].GetNames(pi.PropertyType).Contains(strValue) OrElse [Enum].GetValues(pi.PropertyType).Cast(Of Object).Any(Function(v) Convert.ToInt64(v).ToString = strValue) Then pi.SetValue(obj, [Enum].Parse(pi.PropertyType, strValue))
        ElseIf Val(strValue) > 0 Then
            pi.SetValue(obj, Convert.ChangeType(Val(strValue), pi.PropertyType))
        End If
        If pi.Name = "dblShaftAngle" Then obj.MateBevel.dblShaftAngle = obj.dblShaftAngle
    End Sub

    ''' <summary>The current value box beside a Revised box: the text box of its name without "Revised", else the box of that name.</summary>
    Private Function CurrentBox(ByVal c As Control) As Control
        Dim strCurrent As String = c.Name.Replace("Revised", "")
        Return If(Controls.Find("txt" & Mid(strCurrent, 4), True).FirstOrDefault, Controls.Find(strCurrent, True).FirstOrDefault)
    End Function

    ''' <summary>
    ''' A custom property of the linked part ("" when it has none): a legacy part's file property, else
    ''' the active configuration's, where the program writes its data.
    ''' </summary>
    Private Function RetStrCustomInfo(ByVal InfoName As String) As String
        If blnLegacy Then Return CadRoutines.RetStrCustomInfo(False, InfoName, objCadPart)
        Return CStr(objCadPart.ConfigurationManager.ActiveConfiguration.CustomPropertyManager.Get(InfoName))
    End Function

    ''' <summary>
    ''' The keys Link reads, in turn, by the part's ProductType ("" a legacy spur's, after its teeth,
    ''' helix, diametral pitch and pressure angle; a spline's with a legacy spline's): a key whose property
    ''' is its name with underscores, else "key=property" of the tab's gear, as GearProperty takes it.
    ''' </summary>
    Private ReadOnly dicPartKeys As New Dictionary(Of String, String()) From {
        {"", {"Normal Diametral Pitch=Pitch_Diametral_Normal", "Hand of Helix=Helix_Direction", "GearFaceWidth=Face_Width", "Back Lash=Backlash",
            "Addendum Modification Coefficient", "InternalOD=Blank_OD_of_Internal_Gear"}},
        {"Spur/Helical", {"Gear Standard", "Gear Type=External_Internal_Rack", "Number of Teeth", "Helix Angle", "Helix Direction",
            "Normal Diametral Pitch=Pitch_Diametral_Normal", "Normal Pressure Angle=Pressure_Angle_Normal", "Face Width", "Backlash",
            "Addendum Modification Coefficient", "BlankOD=Blank_OD_of_Internal_Gear", "Crowning Type", "Crowning Drop", "AGMA Quality Class=AGMA_Class"}},
        {"Bevel", {"Bevel Type", "Manufacturing Method", "AGMA Quality Class=AGMA_Class", "Number of Teeth=intNumberOfTeeth",
            "mgNumber of Teeth=MateBevel.intNumberOfTeeth", "Shaft Angle=dblShaftAngle", "Diametral Pitch", "Diametral Pitch=MateBevel.Diametral_Pitch",
            "Pressure Angle", "Spiral Angle", "Hand of Spiral, Pinion=Spiral_Direction", "K Factor", "Face Width", "mgFace Width=MateBevel.Face_Width",
            "Backlash", "mgBack Lash=MateBevel.Backlash", "CrowntoBack=Crown_To_Back", "mgCrowntoBack=MateBevel.Crown_To_Back",
            "Addendum Modification Coefficient=Coefficient_Addendum_Modification", "mgAddendum Modification Coefficient=MateBevel.Coefficient_Addendum_Modification"}},
        {"SplineExternal", {"Standard", "Root and Fit", "Type of Fit=Root_and_Fit", "Number of Teeth", "Module=Modular", "Diametral Pitch=Pitch_Diametral",
            "External Spline Length=Face_Width", "Pressure Angle", "Length=Face_Width",
            "Tolerance Class", "Spline Fit Class JIS", "Spline Fit Class", "Quality Class=Spline_Fit_Class", "Tolerance Grade", "Deviation", "Tolerance Class JIS", "Manufacturing Method DIN",
            "Diameter Major Maximum", "Diameter Major Minimum", "Diameter Minor Maximum", "Diameter Minor Minimum", "Tooth Thickness Actual Maximum",
            "Tooth Thickness Actual Minimum", "Tooth Thickness Effective Maximum", "Tooth Thickness Effective Minimum"}},
        {"SplineInternal", {"Standard", "Root and Fit", "Type of Fit=Root_and_Fit", "Number of Teeth", "Module=Modular", "Diametral Pitch=Pitch_Diametral",
            "Internal Spline Length=Face_Width", "Spline OD=Blank_Diameter", "Pressure Angle", "Length=Face_Width",
            "Tolerance Class", "Spline Fit Class JIS", "Spline Fit Class", "Quality Class=Spline_Fit_Class", "Tolerance Grade", "Deviation", "Tolerance Class JIS", "Manufacturing Method DIN",
            "Blank Diameter", "Diameter Major Maximum", "Diameter Major Minimum", "Diameter Minor Maximum", "Diameter Minor Minimum",
            "Space Width Actual Maximum", "Space Width Actual Minimum", "Space Width Effective Maximum", "Space Width Effective Minimum"}}}

    ''' <summary>The property of the tab's gear that each Revised box revises, as GearProperty takes it.</summary>
    Private ReadOnly dicRevised As New Dictionary(Of String, String) From {
        {"nudSpurNumberofTeethRevised", "Number_of_teeth"}, {"txtSpurHelicalAngleRevised", "Helix_Angle"}, {"txtSpurDPnRevised", "Pitch_Diametral_Normal"},
        {"txtSpurModuleNormalRevised", "Normal_Module"}, {"cboSpurHandofHelixRevised", "Helix_Direction"}, {"cboSpurStandardRevised", "Gear_Standard"},
        {"txtSpurFaceWidthRevised", "Face_Width"}, {"txtSpurBacklashRevised", "Backlash"}, {"txtSpurAddModCoefRevised", "Addendum_Modification_Coefficient"},
        {"txtSpurBlankODRevised", "Blank_OD_of_Internal_Gear"}, {"cboSpurCrowningTypeRevised", "Crowning_Type"}, {"txtSpurCrowningDropRevised", "Crowning_Drop"},
        {"cboBevelTypeRevised", "Bevel_Type"}, {"cboBevelManufacturingMethodRevised", "Manufacturing_Method"}, {"cboBevelAGMAClassRevised", "AGMA_Class"},
        {"nudBevelTeethMeRevised", "intNumberOfTeeth"}, {"nudBevelTeethMateRevised", "MateBevel.intNumberOfTeeth"}, {"txtBevelDiametralPitchRevised", "Diametral_Pitch"},
        {"txtBevelModuleRevised", "Modular"}, {"txtBevelPressureAngleRevised", "Pressure_Angle"}, {"txtBevelSpiralAngleRevised", "Spiral_Angle"},
        {"cboBevelHandofSpiralRevised", "Spiral_Direction"}, {"txtBevelKFactorRevised", "K_Factor"}, {"txtBevelFaceWidthRevised", "Face_Width"},
        {"txtBevelCrowntoBackRevised", "Crown_To_Back"}, {"txtBevelBacklashRevised", "Backlash"}, {"txtBevelSumOfPitchAnglesRevised", "dblShaftAngle"},
        {"txtBevelPitchAngleRevised", "Angle_Pitch"}, {"cboSplineEXTStandardRevised", "Standard"}, {"nudSplineEXTNumberofTeethRevised", "Number_of_teeth"},
        {"txtSplineEXTDiametralPitchRevised", "Pitch_Diametral"}, {"txtSplineEXTModuleRevised", "Modular"}, {"txtSplineEXTPressureAngleRevised", "Pressure_Angle"},
        {"txtSplineEXTLengthRevised", "Face_Width"}, {"cboSplineINTStandardRevised", "Standard"}, {"nudSplineINTNumberofTeethRevised", "Number_of_teeth"},
        {"txtSplineINTDiametralPitchRevised", "Pitch_Diametral"}, {"txtSplineINTModuleRevised", "Modular"}, {"txtSplineINTPressureAngleRevised", "Pressure_Angle"},
        {"txtSplineINTLengthRevised", "Face_Width"}, {"txtSpurAddModRevised", "Addendum_Modification"}, {"txtBevelToothThicknessRevised", "Tooth_Thickness"},
        {"txtSplineEXTToothThicknessRevised", "Tooth_Thickness_Basic"}, {"txtSplineINTToothThicknessRevised", "Space_Width_Basic"},
        {"txtSplineINTBlankDiameterRevised", "Blank_Diameter"}, {"cboSplineEXTRootAndFitRevised", "Root_and_Fit"}, {"cboSplineINTRootAndFitRevised", "Root_and_Fit"},
        {"cboSplineEXTTolClassOrGradeRevised", "Tolerance_Class|Tolerance_Grade|Tolerance_Class_JIS"}, {"cboSplineEXTTolFitOrDeviationRevised", "Spline_Fit_Class|Deviation|Spline_Fit_Class_JIS"},
        {"cboSplineINTTolClassOrGradeRevised", "Tolerance_Class|Tolerance_Grade|Tolerance_Class_JIS"}, {"cboSplineINTTolFitOrDeviationRevised", "Spline_Fit_Class|Deviation|Spline_Fit_Class_JIS"},
        {"cboSplineEXTManufacturingMethodDINRevised", "Manufacturing_Method_DIN"}, {"cboSplineINTManufacturingMethodDINRevised", "Manufacturing_Method_DIN"},
        {"txtSplineEXTDiameterMajorMaximumRevised", "Diameter_Major_Maximum"}, {"txtSplineEXTDiameterMajorMinimumRevised", "Diameter_Major_Minimum"},
        {"txtSplineEXTDiameterMinorMaximumRevised", "Diameter_Minor_Maximum"}, {"txtSplineEXTDiameterMinorMinimumRevised", "Diameter_Minor_Minimum"},
        {"txtSplineEXTToothThicknessActualMaximumRevised", "Tooth_Thickness_Actual_Maximum"}, {"txtSplineEXTToothThicknessActualMinimumRevised", "Tooth_Thickness_Actual_Minimum"},
        {"txtSplineEXTToothThicknessEffectiveMaximumRevised", "Tooth_Thickness_Effective_Maximum"}, {"txtSplineEXTToothThicknessEffectiveMinimumRevised", "Tooth_Thickness_Effective_Minimum"},
        {"txtSplineINTDiameterMajorMaximumRevised", "Diameter_Major_Maximum"}, {"txtSplineINTDiameterMajorMinimumRevised", "Diameter_Major_Minimum"},
        {"txtSplineINTDiameterMinorMaximumRevised", "Diameter_Minor_Maximum"}, {"txtSplineINTDiameterMinorMinimumRevised", "Diameter_Minor_Minimum"},
        {"txtSplineINTSpaceWidthActualMaximumRevised", "Space_Width_Actual_Maximum"}, {"txtSplineINTSpaceWidthActualMinimumRevised", "Space_Width_Actual_Minimum"},
        {"txtSplineINTSpaceWidthEffectiveMaximumRevised", "Space_Width_Effective_Maximum"}, {"txtSplineINTSpaceWidthEffectiveMinimumRevised", "Space_Width_Effective_Minimum"}}

    ''' <summary>
    ''' Update all: the linked tab's Revised boxes that differ from the current value beside them go
    ''' into its gear, which is recalculated and written into the linked part the way the part was
    ''' made: a legacy part's file properties, else the configuration's, keeping the part's Name and
    ''' InternalID and a spur part's mate ("mg") values; the tab then shows the gear written.
    ''' </summary>
    Private Sub btnUpdateAll_Click(sender As Object, e As EventArgs) Handles btnUpdateAll.Click
        Dim objGear As Object = GearOfTab(intLinkedTab)
        For Each kv In dicRevised
            Dim c As Control = tabEdit.TabPages(intLinkedTab).Controls.Find(kv.Key, True).FirstOrDefault
            If c Is Nothing OrElse c.Text = "" OrElse c.Text = CurrentBox(c).Text Then Continue For
            SetGearValue(objGear, kv.Value, c.Text)
        Next
        RecalculateALL_Edit()
        If blnLegacy Then
            ProcessCustomPropertyLegacy(objGear, objCadPart)
        ElseIf objCadPart IsNot Nothing Then
            CadRoutines.objCustPropMgr = objCadPart.ConfigurationManager.ActiveConfiguration.CustomPropertyManager
            Dim dicMate = CType(CadRoutines.objCustPropMgr.GetNames(), Object()).Cast(Of String).Where(Function(k) intLinkedTab = 0 AndAlso k.StartsWith("mg")).ToDictionary(Function(k) k, Function(k) RetStrCustomInfo(k))
            CadRoutines.ProcessCustomProperty(objGear, objCadPart, "", "", "New")
            SetCustomInfo(objCadPart, "Name", "str", strName, 0, "New")
            SetCustomInfo(objCadPart, "InternalID", "str", strInternalIDEdit, 0, "New")
            For Each kv In dicMate : SetCustomInfo(objCadPart, kv.Key, "str", kv.Value, 0, "New") : Next
        End If
        ShowLinkedGear()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

End Class
