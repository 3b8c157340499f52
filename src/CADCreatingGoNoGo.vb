''' <summary>
''' The go/no-go gage being built in CAD (DefaultGTX.enmGoNoGo). 0 builds the part itself; the
''' ring gages check external teeth, the plug gages internal ones.
''' </summary>
Public Enum CADCreatingGoNoGo
    NotCreatingGoNoGo = 0
    GoCompositeRingGage = 1
    NotGoCompositeRingGage = 2
    NotGoSectorRingGage = 3
    GoCompositePlugGage = 4
    NotGoCompositePlugGage = 5
    NotGoSectorPlugGage = 6
End Enum
