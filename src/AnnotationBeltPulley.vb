Option Explicit On
Option Infer Off
Option Strict On
Imports System.IO
Imports System.Xml.Schema
Imports System.Windows.Forms

''' <summary>
''' Serializable, so the chosen flags are kept along with the rest of the object's fields when it is
''' saved.
''' </summary>
<System.Serializable()>
Public Class AnnotationBeltPulley
    ''' <summary>
    ''' Every flag starts True, so a new instance, or one whose fields are not otherwise set, puts
    ''' all five items in the annotation.
    ''' </summary>
    Private m_blnPitchDiameter As Boolean = True
    Private m_blnPulleyOD As Boolean = True
    Private m_blnNumberofGrooves As Boolean = True
    Private m_blnBeltSection As Boolean = True
    Private m_blnDeepGroove As Boolean = True
    Private m_blnAlpha As Boolean = True
    Private m_blnBeta As Boolean = True
    Private m_blnGamma As Boolean = True
    Private m_blnDelta As Boolean = True
    Private m_blnEpsilon As Boolean = True
    Private m_blnZeta As Boolean = True
    Private m_blnEta As Boolean = True
    Private m_blnTheta As Boolean = True

    ''' <summary> Gets or sets whether user is using the Number of Grooves value. </summary>
    ''' <remarks> Used in formulating the insertion string, to let the system know whether to
    ''' include the Number of Grooves info in the string. </remarks>
    <System.ComponentModel.Category("Annotation Selector")> _
    <System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Number_of_Grooves() As Boolean
        Get
            Return m_blnNumberofGrooves
        End Get
        Set(ByVal Value As Boolean)
            m_blnNumberofGrooves = Value
        End Set
    End Property




    ''' <summary> Gets or sets whether user is using the Belt Section value. </summary>
    ''' <remarks> Used in formulating the insertion string, to let the system know whether to
    ''' include the belt section info in the string. </remarks>
    <System.ComponentModel.Category("Annotation Selector")> _
    <System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Belt_Section() As Boolean
        Get
            Return m_blnBeltSection
        End Get
        Set(ByVal Value As Boolean)
            m_blnBeltSection = Value
        End Set
    End Property




    ''' <summary> Gets or sets whether user is using the Deep Groove value. </summary>
    ''' <remarks> Used in formulating the insertion string, to let the system know whether to
    ''' include the deep groove info in the string. </remarks>
    <System.ComponentModel.Category("Annotation Selector")> _
    <System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Deep_Groove() As Boolean
        Get
            Return m_blnDeepGroove
        End Get
        Set(ByVal Value As Boolean)
            m_blnDeepGroove = Value
        End Set
    End Property

    ''' <summary> Gets or sets whether user is using the Pitch Diameter value. </summary>
    ''' <remarks> Used in formulating the insertion string, to let the system know whether to
    ''' include the pitch diameter info in the string. </remarks>
    <System.ComponentModel.Category("Annotation Selector")> _
    <System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Pitch_Diameter() As Boolean
        Get
            Return m_blnPitchDiameter
        End Get
        Set(ByVal Value As Boolean)
            m_blnPitchDiameter = Value
        End Set
    End Property

    ''' <summary> Gets or sets whether user is using the Pulley OD value. </summary>
    ''' <remarks> Used in formulating the insertion string, to let the system know whether to
    ''' include the pulley outside diameter info in the string. </remarks>
    <System.ComponentModel.Category("Annotation Selector")> _
    <System.ComponentModel.Description("Sets which items will be used during annotating a CAD document.")> _
    Public Property Pulley_OD() As Boolean
        Get
            Return m_blnPulleyOD
        End Get
        Set(ByVal Value As Boolean)
            m_blnPulleyOD = Value
        End Set
    End Property

    ''' <summary> Creates string needed to place an annotation within the output file. </summary>
    ''' <param name="strHeader"> string representing the particular AutoCAD attribute that is the header to the 
    ''' data. Passed in from the output area, so there is unique access from each programs output
    ''' area.</param>
    ''' <returns>String of the entire annotation to be placed on the screen</returns>
    Public Function CreateAnnotationString(ByVal strHeader As String) As String
        'Creates a string we can use in the CAD layout.
        Dim strAnnotation As String = ""
        ' Each label is right-padded to 20 characters before CadCase sees it, so the header text
        ' lines up in one column. For example, "Number of Grooves:" is 18 characters and gets 2
        ' spaces, and "Pulley OD:" is 10 and gets 10. A label longer than 20 would be left as is,
        ' and its line would fall out of line.
        Dim sPadding As Short = 20
        ' The order of these blocks sets the order of the lines in the annotation. Every line, the
        ' last one too, ends in vbCrLf. If all five flags are False, an empty string is returned.
        If Pitch_Diameter Then
            ' The doubled quotes put the item name in literal quotation marks after strHeader. A
            ' Nothing header joins as an empty string, so only the quoted name is left.
            strAnnotation = strAnnotation & CadCase("Pitch Diameter:".PadRight(CInt(sPadding))) & _
                strHeader & """Pitch Diameter""" & vbCrLf
        End If

        If Pulley_OD Then
            strAnnotation = strAnnotation & CadCase("Pulley OD:".PadRight(CInt(sPadding))) & _
               strHeader & """Pulley OD""" & vbCrLf
        End If

        If Number_of_Grooves Then
            strAnnotation = strAnnotation & CadCase("Number of Grooves:".PadRight(CInt(sPadding))) & _
                strHeader & """Number of Grooves""" & vbCrLf
        End If

        If Belt_Section Then
            strAnnotation = strAnnotation & CadCase("Belt Section:".PadRight(CInt(sPadding))) & _
                strHeader & """Belt Section""" & vbCrLf
        End If

        If Deep_Groove Then
            strAnnotation = strAnnotation & CadCase("Deep Groove:".PadRight(CInt(sPadding))) & _
                strHeader & """Deep Groove""" & vbCrLf
        End If

        Return strAnnotation

    End Function


End Class
