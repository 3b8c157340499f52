''' <summary>
''' Where the tooth load is taken for bending strength sizing. The number is also the position in
''' the sizing form's list, so the values run on from 0.
''' </summary>
Public Enum LoadingType
    Load_at_Tip = 0
    Load_at_HPSTC = 1
End Enum
