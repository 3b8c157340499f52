''' <summary>
''' Colours of the style that the options page lets the user pick.
''' </summary>
Public Enum ColorOptions
    GearTrax_Frame = 0
    Main_Screen = 1
    Graphic_Screen = 2
    Textbox = 3
    Textbox_Readonly = 4
    Textbox_Border = 5
    Mouse_Over_Controls = 6
    Base_Line = 7
    Pitch_Line = 8
    Component_1 = 9
    Component_2 = 10
End Enum
