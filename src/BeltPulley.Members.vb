''' <summary>
''' The inner diameters of the shaded end faces of a V-belt pulley.
''' </summary>
Partial Public Class BeltPulley
    Inherits HubBore

    ''' <summary>
    ''' Inner diameter of the shaded face on side 1: the hub diameter when side 1 has a hub,
    ''' otherwise the bore of objPulley.
    ''' </summary>
    Public Function dblShadingID1stSide(ByVal objPulley As Object) As Double
        If dblHubWidthSide(1) > 0 Then Return dblHubDiameterSide(1)
        Return dblBore(objPulley)
    End Function

    ''' <summary>
    ''' Inner diameter of the shaded face on side 2, as dblShadingID1stSide for side 2.
    ''' </summary>
    Public Function dblShadingID2ndSide(ByVal objPulley As Object) As Double
        If dblHubWidthSide(2) > 0 Then Return dblHubDiameterSide(2)
        Return dblBore(objPulley)
    End Function

End Class
