Partial Public Class frmCadEditModelsGTX

    ''' <summary>
    ''' Links the form to the part open in CAD: keeps the application and the active document, and
    ''' reads the gear data the part carries (Number of Teeth, Diametral Pitch, Pressure Angle,
    ''' Helical Angle - Ref) into the spur being revised. Without CAD or an open part it says so and
    ''' leaves the spur as it is.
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
        Dim intTeeth As Integer = CadRoutines.RetIntCustomInfo(False, strTeeth, objCadPart)
        If intTeeth = 0 Then intTeeth = CadRoutines.RetIntCustomInfo(False, "Number of Teeth", objCadPart)
        If intTeeth = 0 Then Return
        objSpur.intNumberOfTeeth = intTeeth
        If Val(RetStrCustomInfo("Diametral Pitch")) > 0 Then objSpur.dblDiametralPitch = Val(RetStrCustomInfo("Diametral Pitch"))
        If Val(RetStrCustomInfo("Pressure Angle")) > 0 Then objSpur.dblPressureAngle = Val(RetStrCustomInfo("Pressure Angle"))
        objSpur.dblHelicalAngle = Val(RetStrCustomInfo("Helical Angle - Ref"))
        RecalculateALL_Edit()
    End Sub

    ''' <summary>A custom property of the linked part ("" when it has none).</summary>
    Private Function RetStrCustomInfo(ByVal InfoName As String) As String
        Return CadRoutines.RetStrCustomInfo(False, InfoName, objCadPart)
    End Function

End Class
