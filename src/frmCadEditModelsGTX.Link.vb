Partial Public Class frmCadEditModelsGTX

    ''' <summary>
    ''' Links the form to the part open in CAD: keeps the application and the active document, reads
    ''' the gear data the part carries (Number of Teeth, Diametral Pitch, Pressure Angle, Helical
    ''' Angle - Ref or Helix Angle) into the spur being revised and shows its values in the spur
    ''' tab's current value boxes. Without CAD or an open part it says so and leaves the spur as it is.
    ''' </summary>
    Private Sub LinkToCAD()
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
        If intTeeth = 0 Then Return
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
    End Sub

    ''' <summary>
    ''' A custom property of the linked part ("" when it has none): the file's own, where legacy parts
    ''' and Update All keep them, else the active configuration's, where the program writes its data.
    ''' </summary>
    Private Function RetStrCustomInfo(ByVal InfoName As String) As String
        Dim strValue As String = CadRoutines.RetStrCustomInfo(False, InfoName, objCadPart)
        If strValue <> "" Then Return strValue
        Return CStr(objCadPart.ConfigurationManager.ActiveConfiguration.CustomPropertyManager.Get(InfoName))
    End Function

    ''' <summary>Update all: recalculates and writes the data of the tab's component into the linked part.</summary>
    Private Sub btnUpdateAll_Click(sender As Object, e As EventArgs) Handles btnUpdateAll.Click
        RecalculateALL_Edit()
        ProcessCustomPropertyLegacy({mySpurRevising, myBevelEdit01, mySplineEXT, mySplineINT}(tabEdit.SelectedIndex), objCadPart)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

End Class
