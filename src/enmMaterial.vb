''' <summary>
''' Component material. Materials.sngSpecificWeightofMaterial picks the weight band by the number:
''' 1-9 aluminium, 10-19 bronze, 20-29 cast iron, 30-39 nylon, 40-50 phenolic, 51-100 steel and
''' 101 and up for Other, which keeps the user's value. Files store the number.
''' </summary>
Public Enum enmMaterial
    Aluminum_6061 = 1
    Bronze_Ampco18 = 10
    Cast_Iron = 20
    Nylon_66_20pgff = 30
    Phenolic = 40
    Steel_1141 = 51
    Other = 101
End Enum
