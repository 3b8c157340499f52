''' <summary>
''' Length units of a component. Inch factors are 1 for Inches and 25.4 for Metric.
''' </summary>
Public Enum ciUnits
    Inches = 0
    Metric = 1
End Enum
