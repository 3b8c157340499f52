''' <summary>
''' What btnSpurCreateInCAD makes (Form1.CreateInCAD.vb). The screen starts on the second member.
''' </summary>
Public Enum SpurCreateInCAD
    Both_models_and_assembly
    Both_models_only
    Pinion_only
    Gear_only
    Pinion_Tooth_Entities
    Gear_Tooth_Entities
End Enum

''' <summary>
''' Kind of spur set on the spur screen (AssemblyGTX.Spur_Gear_Mode). The screen starts on the
''' second value, an external pair.
''' </summary>
Public Enum SpurGearMode
    Face_Gear_Set = 0
    External_Set = 1
    Internal_Set = 2
    Rack_and_Pinion = 3
End Enum

''' <summary>Raster operation codes of GDI BitBlt used by the window captures.</summary>
Public Enum TernaryRasterOperations As Integer
    SRCCOPY = &HCC0020
    SRCPAINT = &HEE0086
    SRCAND = &H8800C6
    SRCINVERT = &H660046
End Enum
