''' <summary>
''' Reads a legacy GearTrax text file (one "name = value" line each, ProductType on the third
''' line) into spur gears. The names are those the legacy program wrote as CAD custom properties
''' (see frmCadEditModelsGTX.ProcessCustomPropertyLegacy); a name starting with "Pinion" or "Gear"
''' (or ending in "- Pinion"/"- Gear") is for that gear only, any other for both.
''' </summary>
Public Module ConvertGearTraxFile

    ''' <summary>
    ''' The pinion and the gear of the file, 1-based; the pinion is named after the file.
    ''' </summary>
    Public Function OpenLegacyGearTraxSpur(ByVal strArray() As String, ByVal strName As String) As Collection
        Dim objPinion As New Spur(strName)
        Dim objGear As New Spur(strName & "-Gear")
        For Each strLine As String In strArray
            If strLine Is Nothing Then Continue For
            Dim i As Integer = strLine.IndexOfAny(New Char() {"="c, ":"c, ControlChars.Tab})
            If i < 1 Then Continue For
            Dim strKey As String = strLine.Substring(0, i).Trim
            Dim strValue As String = strLine.Substring(i + 1).Trim
            Dim blnPinion As Boolean = True, blnGear As Boolean = True
            If strKey.StartsWith("Pinion ") Or strKey.EndsWith("- Pinion") Then blnGear = False
            If strKey.StartsWith("Gear ") Or strKey.EndsWith("- Gear") Then blnPinion = False
            strKey = strKey.Replace("- Pinion", "").Replace("- Gear", "").Replace("- Ref", "").Trim
            If Not blnGear AndAlso strKey.StartsWith("Pinion ") Then strKey = strKey.Substring(7)
            If Not blnPinion AndAlso strKey.StartsWith("Gear ") Then strKey = strKey.Substring(5)
            If blnPinion Then SetLegacyValue(objPinion, strKey, strValue)
            If blnGear Then SetLegacyValue(objGear, strKey, strValue)
        Next
        Dim col As New Collection
        col.Add(objPinion)
        col.Add(objGear)
        Return col
    End Function

    Private Sub SetLegacyValue(ByVal s As Spur, ByVal strKey As String, ByVal strValue As String)
        Dim dbl As Double = Val(strValue)
        Select Case strKey.ToLower
            Case "number of teeth" : s.intNumberOfTeeth = CInt(dbl)
            Case "toothproportions"
                Dim enm As Spur.Standards
                If [Enum].TryParse(strValue.Replace(" ", "_"), True, enm) Then s.Gear_Standard = enm
            Case "diametral pitch" : If dbl > 0 Then s.dblDiametralPitch = dbl
            Case "normal diametral pitch" : If dbl > 0 Then s.dblNormalPitch = dbl
            Case "modular pitch" : If dbl > 0 Then s.dblModule = dbl
            Case "normal modular pitch" : If dbl > 0 Then s.dblNormalModule = dbl
            Case "pressure angle" : If dbl > 0 Then SetPressureAngle(s, dbl)
            Case "normal pressure angle" : If dbl > 0 Then s.dblNormalPressureAngle = dbl
            Case "helical angle" : s.dblHelicalAngle = dbl
            Case "hand of helix" : s.Helix_Direction = If(strValue.ToLower.StartsWith("left"), HelixDirection.Left_Hand, HelixDirection.Right_Hand)
            Case "gearfacewidth", "face width" : s.dblFaceWidth = dbl
            Case "back lash", "backlash" : s.dblBacklash = dbl
            Case "topping adjustment" : s.dblToppingAdjustment = dbl
        End Select
    End Sub

    ''' <summary>Sets the pressure angle read; where the gear's standard fixes another angle, the gear takes custom coefficients, which keep it.</summary>
    Public Sub SetPressureAngle(ByVal s As Spur, ByVal dbl As Double)
        s.dblPressureAngle = dbl
        If Math.Abs(s.dblPressureAngle - dbl) < 0.0001 Then Exit Sub
        s.Gear_Standard = Spur.Standards.Custom_Coefficients
        s.dblPressureAngle = dbl
    End Sub

End Module
