Imports System.ComponentModel

''' <summary>
''' The program settings (objOptions), saved by SaveOptionsGTX with SoapFormatter in the options
''' file in Path_Options and read back at start by LoadOptionsGTX_1ST. A file from an older
''' version that lacks a field still loads: missing fields keep the defaults below.
''' </summary>
<Serializable()> Partial Public Class Options

    Public Enum enmDecimalPlaces
        Two = 2
        Three = 3
        Four = 4
        Five = 5
        Six = 6
    End Enum

    ''' <summary>
    ''' How involute teeth are sketched in CAD: as splines, as a series of arcs, or the legacy full
    ''' involute.
    ''' </summary>
    Public Enum enmToothCreation
        With_Splines = 0
        With_Arcs = 1
        Legacy_Full_Involute = 2
    End Enum

    ''' <summary>
    ''' Number of points generated along each involute.
    ''' </summary>
    Public Enum InvolutePrecision
        Low = 0
        Medium = 1
        High = 2
        Very_High = 3
    End Enum

    ''' <summary>
    ''' Width of the component outline pens on the graphics screen, in pixels.
    ''' </summary>
    Public Enum LineWeight
        Thin = 1
        Medium = 2
        Thick = 3
        Extra_Thick = 4
    End Enum

    ''' <summary>
    ''' Graphics smoothing; the values are those of Drawing2D.SmoothingMode.
    ''' </summary>
    Public Enum Smoothing
        HighSpeed = 1
        HighQuality = 2
        None = 3
        AntiAlias = 4
    End Enum

    ''' <summary>
    ''' CAD version to start; the number is the version of the CAD program's automation name
    ''' (26 is 2018). Last_Session uses whatever version is registered.
    ''' </summary>
    Public Enum SWVersion
        Last_Session = 0
        SOLIDWORKS_2018 = 26
        SOLIDWORKS_2019 = 27
        SOLIDWORKS_2020 = 28
        SOLIDWORKS_2021 = 29
        SOLIDWORKS_2022 = 30
        SOLIDWORKS_2023 = 31
        SOLIDWORKS_2024 = 32
    End Enum

    ''' <summary>
    ''' Which actual tooth thickness of an external spline the CAD tooth is made with.
    ''' </summary>
    Public Enum MMCext
        Use_Minimum_Actual_Tooth_Thickness = 0
        Use_Average_Actual_Tooth_Thickness = 1
        Use_Maximum_Actual_Tooth_Thickness = 2
    End Enum

    ''' <summary>
    ''' Which actual space width of an internal spline the CAD space is made with.
    ''' </summary>
    Public Enum MMCint
        Use_Minimum_Actual_Space_Width = 0
        Use_Average_Actual_Space_Width = 1
        Use_Maximum_Actual_Space_Width = 2
    End Enum

    Public Enum MMCmajorDia
        Use_Minimum_Major_Diameter = 0
        Use_Average_Major_Diameter = 1
        Use_Maximum_Major_Diameter = 2
    End Enum

    Public Enum MMCminorDia
        Use_Minimum_Minor_Diameter = 0
        Use_Average_Minor_Diameter = 1
        Use_Maximum_Minor_Diameter = 2
    End Enum

    Public Enum MouseWheelDirection
        Normal = 0
        Reversed = 1
    End Enum

    Public Property Language As New LanguageGTX
    Public Property Style As New Style
    Public Property objCS1 As New CompanyStandard
    Public Property objCS2 As New CompanyStandard
    Public Property objCS3 As New CompanyStandard

    Public Property Tether_Graphics_Form As Boolean = True
    Public Property Constrain_Involute_Sketch As Boolean = True
    Public Property Default_Units As ciUnits = ciUnits.Inches
    Public Property Tooth_Creation As enmToothCreation = enmToothCreation.With_Splines
    Public Property Involute_Precision As InvolutePrecision = InvolutePrecision.High
    Public Property Decimal_Places As enmDecimalPlaces = enmDecimalPlaces.Four
    Public Property CAD_Version As SWVersion = SWVersion.Last_Session
    Public Property Line_Weight As LineWeight = LineWeight.Thin
    Public Property Image_Quality As Smoothing = Smoothing.AntiAlias
    Public Property Shaded_Display_Near_Side As Boolean = True
    Public Property Show_Line_of_Action As Boolean = True
    Public Property Show_Over_Under_Pins As Boolean = True
    Public Property Show_Assembly_Readout As Boolean = False
    Public Property Show_XY_Readout As Boolean = True
    Public Property blnShowParabolic As Boolean = False
    Public Property blnShowMinimumToothThickness As Boolean = False
    Public Property Mouse_Drag_Speed As Single = 1.0F
    Public Property Mouse_Wheel_Direction As MouseWheelDirection = MouseWheelDirection.Normal
    Public Property strTemplateFilePart As String = ""
    Public Property strTemplateFileAssembly As String = ""
    Public Property Component_Creation_External_Tooth_Thickness As MMCext = MMCext.Use_Average_Actual_Tooth_Thickness
    Public Property Component_Creation_Internal_Space_Width As MMCint = MMCint.Use_Average_Actual_Space_Width
    Public Property Component_Creation_Major_Diameter_Ext As MMCmajorDia = MMCmajorDia.Use_Average_Major_Diameter
    Public Property Component_Creation_Minor_Diameter_Ext As MMCminorDia = MMCminorDia.Use_Average_Minor_Diameter
    Public Property Component_Creation_Major_Diameter_Int As MMCmajorDia = MMCmajorDia.Use_Average_Major_Diameter
    Public Property Component_Creation_Minor_Diameter_Int As MMCminorDia = MMCminorDia.Use_Average_Minor_Diameter
    ''' <summary>
    ''' Largest tooth count a tooth-count entry accepts.
    ''' </summary>
    Public Property intMaxNumTeeth As Integer = 500
    ''' <summary>
    ''' Files opened or saved lately, most recent first, at most ten (an array: SoapFormatter
    ''' cannot write generic lists).
    ''' </summary>
    Private m_strRecentFiles As String() = {}

    ''' <summary>
    ''' The largest tooth count as text for the options page; only a whole number above 2 is taken.
    ''' </summary>
    Public Property Max_Number_of_Teeth() As String
        Get
            Return intMaxNumTeeth.ToString
        End Get
        Set(ByVal value As String)
            Dim intValue As Integer
            If Integer.TryParse(Trim(value), intValue) AndAlso intValue > 2 Then intMaxNumTeeth = intValue
        End Set
    End Property

    ''' <summary>
    ''' How far the bevel tooth cut's loft runs past the toe (inside) and past the heel (outside), as
    ''' a share of the face width; the bevel CAD panel sets them.
    ''' </summary>
    <System.Runtime.Serialization.OptionalField()> Private m_dblLoftFactorInside As Double = 0.05
    <System.Runtime.Serialization.OptionalField()> Private m_dblLoftFactorOutside As Double = 0.05

    ''' <summary>An options file saved without the loft factors keeps their defaults.</summary>
    <System.Runtime.Serialization.OnDeserializing()>
    Private Sub SetLoftFactorDefaults(ByVal context As System.Runtime.Serialization.StreamingContext)
        m_dblLoftFactorInside = 0.05
        m_dblLoftFactorOutside = 0.05
    End Sub

    Friend ReadOnly Property dblLoftFactorInside() As Double
        Get
            Return m_dblLoftFactorInside
        End Get
    End Property

    Friend ReadOnly Property dblLoftFactorOutside() As Double
        Get
            Return m_dblLoftFactorOutside
        End Get
    End Property

    ''' <summary>The loft factors as text for the bevel CAD panel; only a number from 0 to 1 is taken.</summary>
    Public Property Tooth_Cut_Loft_Factor_Inside() As String
        Get
            Return Format(m_dblLoftFactorInside, "0.00")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            If Double.TryParse(Trim(value), dblValue) AndAlso dblValue >= 0 AndAlso dblValue <= 1 Then m_dblLoftFactorInside = dblValue
        End Set
    End Property

    Public Property Tooth_Cut_Loft_Factor_Outside() As String
        Get
            Return Format(m_dblLoftFactorOutside, "0.00")
        End Get
        Set(ByVal value As String)
            Dim dblValue As Double
            If Double.TryParse(Trim(value), dblValue) AndAlso dblValue >= 0 AndAlso dblValue <= 1 Then m_dblLoftFactorOutside = dblValue
        End Set
    End Property

    ''' <summary>
    ''' The assembly template; Form1 shows it for the template boxes.
    ''' </summary>
    Public ReadOnly Property Template_File_for_Assembly() As String
        Get
            Return strTemplateFileAssembly
        End Get
    End Property

    Public ReadOnly Property RecentFiles() As List(Of String)
        Get
            If m_strRecentFiles Is Nothing Then m_strRecentFiles = {}
            Return New List(Of String)(m_strRecentFiles)
        End Get
    End Property

    ''' <summary>
    ''' Puts a file at the top of the recent list (moving it up if it is there already), keeps ten,
    ''' shows the list in Form1's recent-files menu and saves the options.
    ''' </summary>
    Public Sub AddRecentFile(ByVal strFile As String)
        If strFile Is Nothing OrElse Trim(strFile) = "" Then Exit Sub
        Dim col As List(Of String) = RecentFiles
        col.RemoveAll(Function(s) String.Compare(s, strFile, True) = 0)
        col.Insert(0, strFile)
        If col.Count > 10 Then col.RemoveRange(10, col.Count - 10)
        m_strRecentFiles = col.ToArray
        ShowRecentFiles()
        SaveOptionsGTX()
    End Sub

    ''' <summary>
    ''' Writes the recent list into the ten recent-file menu items of Form1; unused items are hidden.
    ''' </summary>
    Public Sub ShowRecentFiles()
        Dim items() As ToolStripMenuItem = {Form1.mnuNewRecentFilesItem0, Form1.mnuNewRecentFilesItem1,
            Form1.mnuNewRecentFilesItem2, Form1.mnuNewRecentFilesItem3, Form1.mnuNewRecentFilesItem4,
            Form1.mnuNewRecentFilesItem5, Form1.mnuNewRecentFilesItem6, Form1.mnuNewRecentFilesItem7,
            Form1.mnuNewRecentFilesItem8, Form1.mnuNewRecentFilesItem9}
        For i As Integer = 0 To items.Length - 1
            If items(i) Is Nothing Then Continue For
            If i < RecentFiles.Count Then
                items(i).Text = RecentFiles(i)
                items(i).Visible = True
            Else
                items(i).Text = ""
                items(i).Visible = False
            End If
        Next
    End Sub

End Class
