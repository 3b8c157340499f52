''' <summary>
''' Angular position of the keyway: centred on a tooth or on the space between two teeth.
''' </summary>
Public Enum KeywayPos
    On_Tooth_Center = 0
    On_Space_Center = 1
End Enum
