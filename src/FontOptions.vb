''' <summary>
''' Fonts of the style that the options page lets the user pick.
''' </summary>
Public Enum FontOptions
    Typical_Label = 0
    Column_Label = 1
    Text_Box = 2
End Enum
