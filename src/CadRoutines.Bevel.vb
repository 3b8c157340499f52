Partial Module CadRoutines

    ''' <summary>
    ''' Cuts the teeth of bevel B into the part open in CAD (the "Pinion/Gear Tooth Cut on Active
    ''' Part" choices): the tooth space sections of B.PartCAD go through CreateCompleteBevelToothCut
    ''' at the scale of B's units. The active document must be a part whose blank matches B.
    ''' Returns False when the licence refuses, CAD is not running or no part is open.
    ''' </summary>
    Public Function CreateBevelToothCut(ByVal B As Bevel, ByVal myAP As AssyPosition) As Boolean
        If Not frmRegistration.OK_to_Run Then
            frmGearTrax.EnableGearTrax(False)
            Return False
        End If
        Dim objDoc As Object = Nothing
        Try
            objDoc = GetOpenCADDoc()
        Catch ex As Exception
            objDoc = Nothing
        End Try
        If objDoc Is Nothing Then
            MessageBox.Show("Open the part to cut the " & B.strName & " teeth into in CAD, then try again.", "GearTrax", MessageBoxButtons.OK)
            Return False
        End If
        Dim pFeat As PartFeaturesALL = B.PartCAD(myAP, False)
        Dim vExtrudeFeatColl As New Collection
        Call CreateCompleteBevelToothCut(pFeat, objDoc, CadScale(B, CadUnits.ciM), vExtrudeFeatColl)
        Return True
    End Function

End Module
