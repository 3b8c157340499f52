Partial Public Class frmCadEditModelsGTX

    ''' <summary>
    ''' Links the form to the part open in CAD: keeps the application and the active document, reads
    ''' the gear data the part carries (Number of Teeth, Diametral Pitch, Pressure Angle, Helical
    ''' Angle - Ref or Helix Angle) into the spur being revised and shows its values in the spur
    ''' tab's current and Revised boxes. Without CAD or an open part it says so and leaves the spur as
    ''' it is; on a part without gear data it says so and keeps the previous link.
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
        Dim objSpur As Object = mySpurRevising
        Dim strTeeth As String = If(RetStrCustomInfo("Type") = "Gear", "Gear Number of Teeth", "Pinion Number of Teeth")
        Dim intTeeth As Integer = Val(RetStrCustomInfo(strTeeth))
        If intTeeth = 0 Then intTeeth = Val(RetStrCustomInfo("Number of Teeth"))
        If intTeeth = 0 Then
            MessageBox.Show("The active CAD part carries no gear data to revise.", "GearTrax", MessageBoxButtons.OK)
            objCadPart = objLinked : objCadDOC = objLinked
            Return
        End If
        objSpur.intNumberOfTeeth = intTeeth
        Dim strHelix As String = RetStrCustomInfo("Helical Angle - Ref")
        objSpur.dblHelicalAngle = Val(If(strHelix = "", RetStrCustomInfo("Helix Angle"), strHelix))
        If Val(RetStrCustomInfo("Diametral Pitch")) > 0 Then objSpur.dblDiametralPitch = Val(RetStrCustomInfo("Diametral Pitch"))
        If Val(RetStrCustomInfo("Pressure Angle")) > 0 Then ConvertGearTraxFile.SetPressureAngle(mySpurRevising, Val(RetStrCustomInfo("Pressure Angle")))
        RecalculateALL_Edit()
        txtSpurActivePart.Text = CStr(objCadPart.GetTitle())
        With mySpurRevising
            txtSpurNumberofTeeth.Text = .intNumberOfTeeth.ToString
            txtSpurDPn.Text = .Pitch_Diametral_Normal
            txtSpurModuleNormal.Text = .Normal_Module
            txtSpurHelicalAngle.Text = .Helix_Angle
            txtSpurHandofHelix.Text = .Helix_Direction.ToString
            txtSpurStandard.Text = .Gear_Standard.ToString
            txtSpurFaceWidth.Text = .Face_Width
            txtSpurBacklash.Text = .Backlash
            txtSpurAddMod.Text = .Addendum_Modification
            txtSpurAddModCoef.Text = .Addendum_Modification_Coefficient
            txtSpurBlankOD.Text = .Blank_OD_of_Internal_Gear
            txtSpurCrowningType.Text = .Crowning_Type.ToString
            txtSpurCrowningDrop.Text = .Crowning_Drop
        End With
        For Each c As Control In boxFeaturestoEdit.Controls
            If c.Name.EndsWith("Revised") Then c.Text = CurrentBox(c).Text
        Next
    End Sub

    ''' <summary>The current value box beside a Revised box: the text box of its name without "Revised".</summary>
    Private Function CurrentBox(ByVal c As Control) As Control
        Return Controls.Find("txt" & Mid(c.Name, 4).Replace("Revised", ""), True).FirstOrDefault
    End Function

    ''' <summary>
    ''' A custom property of the linked part ("" when it has none): the file's own, where legacy parts
    ''' and Update All keep them, else the active configuration's, where the program writes its data.
    ''' </summary>
    Private Function RetStrCustomInfo(ByVal InfoName As String) As String
        Dim strValue As String = CadRoutines.RetStrCustomInfo(False, InfoName, objCadPart)
        If strValue <> "" Then Return strValue
        Return CStr(objCadPart.ConfigurationManager.ActiveConfiguration.CustomPropertyManager.Get(InfoName))
    End Function

    ''' <summary>The property of the tab's gear that each Revised box revises ("MateBevel." its mate's).</summary>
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
        {"txtSplineINTLengthRevised", "Face_Width"}}

    ''' <summary>
    ''' Update all: the tab's Revised boxes that differ from the current value beside them go into the
    ''' tab's gear (a number of 0 or a name its list lacks is left out), which is recalculated and
    ''' written into the linked part.
    ''' </summary>
    Private Sub btnUpdateAll_Click(sender As Object, e As EventArgs) Handles btnUpdateAll.Click
        Dim objGear As Object = {mySpurRevising, myBevelEdit01, mySplineEXT, mySplineINT}(tabEdit.SelectedIndex)
        For Each kv In dicRevised
            Dim c As Control = tabEdit.SelectedTab.Controls.Find(kv.Key, True).FirstOrDefault
            If c Is Nothing OrElse c.Text = "" OrElse c.Text = CurrentBox(c).Text Then Continue For
            Dim obj As Object = If(kv.Value.StartsWith("MateBevel."), objGear.MateBevel, objGear)
            Dim pi = obj.GetType.GetProperty(kv.Value.Replace("MateBevel.", ""))
            If pi.PropertyType Is GetType(String) Then
                pi.SetValue(obj, c.Text)
            ElseIf pi.PropertyType.IsEnum Then
                If [Enum].GetNames(pi.PropertyType).Contains(c.Text) Then pi.SetValue(obj, [Enum].Parse(pi.PropertyType, c.Text))
            ElseIf Val(c.Text) > 0 Then
                pi.SetValue(obj, Convert.ChangeType(Val(c.Text), pi.PropertyType))
            End If
        Next
        RecalculateALL_Edit()
        If Not TypeOf objGear Is Bevel Then
            ProcessCustomPropertyLegacy(objGear, objCadPart)
        ElseIf objCadPart IsNot Nothing Then
            CadRoutines.objCustPropMgr = objCadPart.ConfigurationManager.ActiveConfiguration.CustomPropertyManager
            CadRoutines.ProcessCustomProperty(objGear, objCadPart, "", "", "New")
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

End Class
