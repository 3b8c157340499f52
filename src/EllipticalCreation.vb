''' <summary>What the elliptical screen's create button makes; the second member is the combo's default.</summary>
Public Enum EllipticalCreation
    Models_and_Assembly = 0
    Gear = 1
End Enum
