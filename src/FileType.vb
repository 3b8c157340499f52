''' <summary>
''' Output format of the graphics window's point exports.
''' </summary>
Public Enum FileType
    Excel = 0
    Text = 1
    CSV = 2
    DXF = 3
End Enum
