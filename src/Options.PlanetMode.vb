Partial Public Class Options
    ''' <summary>
    ''' Planetary arrangement of the spur screen. Figure_n is the arrangement of figure n, and its
    ''' value is n (PlanetarySetup compares figure numbers). None and False_No_Planets_or_Carrier
    ''' both mean an ordinary gear pair.
    ''' </summary>
    Public Enum PlanetMode
        None = 0
        False_No_Planets_or_Carrier = 0
        Figure_1 = 1
        Figure_2 = 2
        Figure_3 = 3
        Figure_4 = 4
        Figure_5 = 5
        Figure_6 = 6
        Figure_7 = 7
        Figure_8 = 8
        Figure_9 = 9
        Figure_10 = 10
        Figure_11 = 11
        Figure_12 = 12
        Figure_30 = 30
        Figure_31 = 31
        Figure_32 = 32
        Figure_33 = 33
        Figure_34 = 34
        Figure_35 = 35
        Figure_36 = 36
        Study_2D = 40
        Study_2D_Planet = 41
        Study_3D = 42
        Scenario_Write = 50
    End Enum
End Class
