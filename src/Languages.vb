''' <summary>
''' Languages offered for the labels. The name is part of the language file name
''' (Language&lt;name&gt;.gtxlng in the Languages folder of Path_Options).
''' </summary>
Public Enum Languages
    English = 0
    German = 1
    French = 2
    Spanish = 3
    Italian = 4
    Portuguese = 5
    Japanese = 6
    Chinese = 7
End Enum
