''' <summary>
''' What the spline screen's create button makes; the combo lists the names with spaces for
''' underscores. The second member is the combo's default.
''' </summary>
Public Enum SplineCreateInCAD
    Both_models_and_assembly = 0
    Both_models_only = 1
    External_only = 2
    Internal_only = 3
    External_tooth_entities = 4
    Internal_tooth_entities = 5
End Enum
