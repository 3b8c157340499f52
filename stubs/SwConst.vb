' Stand-in for the constant enumerations of the CAD system's API (namespace SwConst). It holds only the
' enums and members the program uses; the numbers are the stand-in's own and mean nothing outside it.

Namespace SwConst

    Public Enum swDocumentTypes_e
        swDocNONE = 0
        swDocPART = 1
        swDocASSEMBLY = 2
        swDocDRAWING = 3
    End Enum

    Public Enum swOpenDocOptions_e
        swOpenDocOptions_Silent = 1
        swOpenDocOptions_ReadOnly = 2
        swOpenDocOptions_ViewOnly = 4
    End Enum

    ''' <summary>
    ''' This stub's enum has only five units, while the real enumeration of the CAD API also has
    ''' others, such as swFEETINCHES, swANGSTROM, swMICRON and swMIL, which no code built on this
    ''' stub can name.
    ''' </summary>
    Public Enum swLengthUnit_e
        swMM = 0
        swCM = 1
        swMETER = 2
        swINCHES = 3
        swFEET = 4
    End Enum

    Public Enum swConfigurationOptions2_e
        swConfigOption_UseAlternateName = 1
        swConfigOption_LinkToParent = 4
    End Enum

    Public Enum swUserPreferenceStringValue_e
        swDefaultTemplatePart = 8
        swDefaultTemplateAssembly = 9
    End Enum

    Public Enum swStandardViews_e
        swFrontView = 1
        swIsometricView = 7
    End Enum

    Public Enum swCustomInfoType_e
        swCustomInfoUnknown = 0
        swCustomInfoNumber = 3
        swCustomInfoDouble = 5
        swCustomInfoYesOrNo = 11
        swCustomInfoText = 30
    End Enum

    Public Enum swEndConditions_e
        swEndCondBlind = 0
        swEndCondThroughAll = 1
        swEndCondMidPlane = 6
    End Enum

    Public Enum swMateType_e
        swMateCOINCIDENT = 0
        swMateCONCENTRIC = 1
        swMatePERPENDICULAR = 2
        swMatePARALLEL = 3
        swMateTANGENT = 4
        swMateDISTANCE = 5
        swMateANGLE = 6
        swMateGEAR = 10
        swMateRACKPINION = 13
        swMateSCREW = 17
    End Enum

    Public Enum swMateAlign_e
        swMateAlignALIGNED = 0
        swMateAlignANTI_ALIGNED = 1
        swMateAlignCLOSEST = 2
    End Enum

    Public Enum swRefPlaneReferenceConstraints_e
        swRefPlaneReferenceConstraint_Coincident = 4
        swRefPlaneReferenceConstraint_Distance = 8
        swRefPlaneReferenceConstraint_Angle = 16
        swRefPlaneReferenceConstraint_OptionFlip = 256
    End Enum

    Public Enum swUserPreferenceToggle_e
        swInputDimValOnCreate = 10
        swSketchAutomaticRelations = 16
        swFullyConstrainedSketchMode = 1012
    End Enum

    Public Enum swSaveAsOptions_e
        swSaveAsOptions_Silent = 1
    End Enum

End Namespace
