''' <summary>
''' Output format of a data sheet.
''' </summary>
Public Enum DataFileType
    Excel = 0
    Text = 1
    CSV = 2
End Enum
