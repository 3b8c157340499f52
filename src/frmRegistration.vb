''' <summary>
''' Help > Registration: the kind of serial number and the serial number, checked with the licence
''' service. OK_to_Run is the licence check that CAD creation passes first.
''' </summary>
Public Class frmRegistration
    Inherits System.Windows.Forms.Form

    Friend WithEvents cboSerialNumberType As New ComboBox
    Friend WithEvents txtSerialNumber As New TextBox
    Friend WithEvents btnRegister As New Button
    Friend WithEvents btnClose As New Button
    Friend lblStatus As New Label

    Public Sub New()
        Text = "GearTrax - Registration"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(380, 150)
        cboSerialNumberType.DropDownStyle = ComboBoxStyle.DropDownList
        cboSerialNumberType.SetBounds(12, 12, 356, 21)
        For Each t As SerialNumberType In [Enum].GetValues(GetType(SerialNumberType))
            cboSerialNumberType.Items.Add(t)
        Next
        cboSerialNumberType.SelectedItem = objRegistration.Serial_Number_Type
        txtSerialNumber.SetBounds(12, 44, 356, 21)
        txtSerialNumber.Text = objRegistration.Serial_Number
        lblStatus.SetBounds(12, 76, 356, 34)
        btnRegister.SetBounds(196, 116, 84, 26) : btnRegister.Text = "Register"
        btnClose.SetBounds(284, 116, 84, 26) : btnClose.Text = "Close"
        btnClose.DialogResult = DialogResult.Cancel
        CancelButton = btnClose
        Controls.AddRange(New Control() {cboSerialNumberType, txtSerialNumber, lblStatus, btnRegister, btnClose})
        ShowStatus()
    End Sub

    ''' <summary>True only while the licence service accepts this program's licence.</summary>
    Public ReadOnly Property OK_to_Run As Boolean
        Get
            Return New HASP.Hasp().Login(VendorCode.Code, objRegistration.Serial_Number) = HASP.HaspStatus.StatusOk
        End Get
    End Property

    ''' <summary>
    ''' Asks the licence service to accept the serial number; only an accepted one is kept in
    ''' objRegistration. Returns whether it was accepted.
    ''' </summary>
    Friend Function Register(ByVal strSerialNumber As String, ByVal myType As SerialNumberType) As Boolean
        If myType = SerialNumberType.Please_Select OrElse strSerialNumber.Trim = "" Then Return False
        If New HASP.Hasp().Login(VendorCode.Code, strSerialNumber.Trim) <> HASP.HaspStatus.StatusOk Then Return False
        objRegistration.Serial_Number = strSerialNumber.Trim
        objRegistration.Serial_Number_Type = myType
        Return True
    End Function

    Private Sub btnRegister_Click(sender As Object, e As EventArgs) Handles btnRegister.Click
        Dim myType As SerialNumberType = SerialNumberType.Please_Select
        If cboSerialNumberType.SelectedItem IsNot Nothing Then myType = CType(cboSerialNumberType.SelectedItem, SerialNumberType)
        If Register(txtSerialNumber.Text, myType) Then
            MessageBox.Show("The serial number was accepted.", "GearTrax", MessageBoxButtons.OK)
        Else
            MessageBox.Show("The serial number was not accepted.", "GearTrax", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        ShowStatus()
    End Sub

    Private Sub ShowStatus()
        lblStatus.Text = If(OK_to_Run, "Registered: " & objRegistration.Serial_Number, "Not registered: CAD creation is not available.")
    End Sub

    Private Sub frmRegistration_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        frmGearTrax.blnLoadingRegistrationFromMenu = False
    End Sub
End Class

Partial Public Class frmGearTrax
    ''' <summary>Set while the registration dialog is open from the Help menu.</summary>
    Public blnLoadingRegistrationFromMenu As Boolean
End Class
