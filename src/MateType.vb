''' <summary>
''' How an assembly position is mated to its parent position.
''' </summary>
Public Enum MateType
    None = 0
    Gear = 1
    Shaft = 2
    Bore = 3
    Belt_or_Chain = 4
    Bearing = 5
    Joined_Part_Side_1 = 6
    Joined_Part_Side_2 = 7
End Enum
