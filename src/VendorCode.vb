''' <summary>
''' Exposes one constant string as a byte array through a shared read-only property.
''' </summary>
Public Class VendorCode

  Protected Const vendorCodeString As String = "YOUR_VENDOR_CODE"

  Public Shared ReadOnly Property Code() As Byte()
    Get
      ' Each read encodes the constant anew, so every caller gets its own new array.
      Return System.Text.Encoding.Default.GetBytes(vendorCodeString)
    End Get
  End Property
End Class
