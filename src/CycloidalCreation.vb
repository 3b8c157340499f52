''' <summary>
''' What the cycloidal screen's create button makes. Lobes and pins belong to a speed reducer
''' (Cycloidal_Parallel); the external and internal lobe models to a dual cycloidal set. The
''' second member is the combo's default.
''' </summary>
Public Enum CycloidalCreation
    Models_and_Assembly = 0
    Both_models_only = 1
    Lobe_Model = 2
    Pin_Model = 3
    Lobe_Model_External = 4
    Lobe_Model_Internal = 5
End Enum
