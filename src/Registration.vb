''' <summary>
''' The program's registration: the kind of serial number chosen and the serial number that the
''' licence service accepted. Serial_Number stays empty while the program is unregistered.
''' </summary>
<Serializable()> Public Class Registration
    Public Property Serial_Number As String = ""
    Friend Property Serial_Number_Type As SerialNumberType = SerialNumberType.Please_Select
End Class

Partial Module Default1
    ''' <summary>The registration the licence check accepted; never Nothing.</summary>
    Public objRegistration As New Registration
    ''' <summary>True for a registration whose type carries no CAD functions.</summary>
    Public blnCAD_Functions_Disabled As Boolean
End Module
