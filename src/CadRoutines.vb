' Holds the state shared by the rest of this module: the default plane names for assemblies and
' parts, a save state and a sketch-mode flag, and the SolidWorks application, document,
' configuration and custom property references.
Option Explicit On


<Serializable>
Partial Module CadRoutines

#Region "Private Fields"

    Private strFrontPlaneAssy As String = "Front Plane"
    Private strTopPlaneAssy As String = "Top Plane"
    Public strRightPlaneAssy As String = "Right Plane"

    ''' <summary>
    ''' The part plane names are separate fields from the assembly ones, so changing one set leaves
    ''' the other unchanged.
    ''' </summary>
    Private strFrontPlanePart As String = "Front Plane"
    Private strTopPlanePart As String = "Top Plane"
    Private strRightPlanePart As String = "Right Plane"

    Private m_SaveState As Integer
    Private m_blnFullyConstrainedSketchMode As Boolean

    Private objCAD As SldWorks.SldWorks
    Private objCadPart As Object

    Public swConfigMgr As SldWorks.ConfigurationManager
    Public swConfig As SldWorks.Configuration
    Public objCustPropMgr As SldWorks.CustomPropertyManager

#End Region

End Module
