''' <summary>
''' Synchronous belt pitches. GearBelt compares the values as numbers, so they are grouped by
''' decade: below 10 the inch trapezoidal pitches, 10 to 19 HTS, 20 to 29 HTD, 30 to 37 the
''' DIN 7721 T pitches, 40 to 45 Gates PowerGrip GT and above 45 Gates PolyChain GT.
''' </summary>
Public Enum BeltPitch
    MXL_Pitch_0_080in = 0
    XXL_Pitch_0_0816in = 1
    XL_Pitch_0_200in = 2
    L_Pitch_0_375in = 3
    H_Pitch_0_500in = 4
    XH_Pitch_0_875in = 5
    HTS_8mm = 10
    HTS_14mm = 11
    HTD_3mm = 20
    HTD_5mm = 21
    HTD_8mm = 22
    HTD_14mm = 23
    T_2_5_Form_N_DIN_7721 = 30
    T_2_5_Form_SE_DIN_7721 = 31
    T_5_Form_N_DIN_7721 = 32
    T_5_Form_SE_DIN_7721 = 33
    T_10_Form_N_DIN_7721 = 34
    T_10_Form_SE_DIN_7721 = 35
    T_20_Form_N_DIN_7721 = 36
    T_20_Form_SE_DIN_7721 = 37
    Gates_PowerGrip_GT_2mm = 40
    Gates_PowerGrip_GT_3mm = 41
    Gates_PowerGrip_GT_5mm = 42
    Gates_PowerGrip_GT_8mm = 43
    Gates_PowerGrip_GT_14mm = 44
    Gates_PowerGrip_GT_20mm = 45
    Gates_PolyChain_GT_8mm = 46
    Gates_PolyChain_GT_14mm = 47
End Enum
