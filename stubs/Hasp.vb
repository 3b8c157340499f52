' Stand-in for the licence dongle and its licence service, which can't be had here. It is no
' licence check: every login and every serial number is refused, as with no dongle attached.
Namespace HASP

    Public Enum HaspStatus
        StatusOk = 0
        HaspNotFound = 7
        InvalidVendorCode = 22
    End Enum

    ''' <summary>A session with the dongle; here no dongle is ever found.</summary>
    Public Class Hasp

        ''' <summary>Logs in with the vendor code and, where given, a serial number to check.</summary>
        Public Function Login(ByVal vendorCode As Byte(), Optional ByVal serialNumber As String = "") As HaspStatus
            Return HaspStatus.HaspNotFound
        End Function
    End Class

End Namespace
