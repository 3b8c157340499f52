''' <summary>
''' Which edge or corner of a borderless window the mouse is over (compass points), Drag for the
''' title area and Nope for none.
''' </summary>
Public Enum ResizeGTX
    Nope = 0
    N = 1
    NE = 2
    E = 3
    SE = 4
    S = 5
    SW = 6
    W = 7
    NW = 8
    Drag = 9
End Enum
