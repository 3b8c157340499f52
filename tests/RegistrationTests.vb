''' <summary>The licence check and the registration dialog (Help > Registration).</summary>
Public Class RegistrationTests

    <Fact>
    Public Sub CreatingAPartUnregisteredStopsAtTheLicenceCheck()
        Assert.False(GearTrax.My.MyProject.Forms.frmRegistration.OK_to_Run)
        Answering(Sub() Assert.False(CreateModelsGTX.CreateActiveComponent(objSpurGear1, objAPSpurGear1, objSpurGear1.strName)), Windows.Forms.DialogResult.OK)
        ' The check comes before the run starts, so no model is marked as being created.
        Assert.False(GearTrax.My.MyProject.Forms.frmGearTrax.blnCreatingModel)
    End Sub

    <Fact>
    Public Sub TheDialogRefusesAMadeUpSerialAndAnEmptyChoice()
        Dim dlg As New frmRegistration
        Assert.False(dlg.Register("GTX-1234-5678", SerialNumberType.Create_a_STANDALONE_serial_number))
        Assert.False(dlg.Register("GTX-1234-5678", SerialNumberType.Please_Select))
        Assert.Equal("", objRegistration.Serial_Number)
        Assert.False(dlg.OK_to_Run)
    End Sub
End Class
