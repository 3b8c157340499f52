''' <summary>
''' Hand of a helix.
''' </summary>
Public Enum HelixDirection
    Right_Hand = 0
    Left_Hand = 1
End Enum
