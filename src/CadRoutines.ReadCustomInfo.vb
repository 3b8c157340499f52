' Reads custom properties from a live CAD part object through late binding and turns them into
' strings, integers, lengths, angles, numbers or yes/no flags. Each reader queries the part only
' when blnFromFile is False, and otherwise returns an empty or zero default. GetOpenCADDoc gets
' the CAD application through GetCAD, keeps it in the shared objCAD and returns its active
' document.
Imports System.Runtime.InteropServices.Marshal
Imports HASP

Partial Module CadRoutines
#Region "Select case add new routine here"
#Region "Build Part"
#Region "Gear"
    'ENTRY
    'Converted to VB October-2010
    Public Sub DrawSpurToothLegacySW(ByVal Part As SldWorks.PartDoc)
    End Sub
#End Region
#End Region
#End Region

#Region "Custom info"
#Region "String values"
    Public Function RetStrCustomInfo(ByVal blnFromFile As Boolean, ByVal InfoName As String, ByVal objCadPart As Object) As String
        If blnFromFile = False Then
            ' Any exception from the late-bound CustomInfo call or the conversion gives an empty
            ' string instead of being raised.
            Try : Return CStr(objCadPart.CustomInfo(InfoName)) : Catch fail As Exception : Return "" : End Try
        Else : Return ""
        End If
    End Function
#End Region
#Region "Integer values"
    'Convert the string value to an integer
    Public Function RetIntCustomInfo(ByVal blnFromFile As Boolean, ByVal InfoName As String, ByVal objCadPart As Object) As Integer
        If blnFromFile = False Then
            ' Val reads only the leading number, so "12.7 mm" gives 12.7, which the Integer return
            ' rounds to 13; text with no leading number gives 0.
            Try : Return Val(CStr(objCadPart.CustomInfo(InfoName))) : Catch fail As Exception : Return 0 : End Try
        Else : Return 0
        End If
    End Function
#End Region
#Region "Logic values"
    Public Function GetLinearValueCustomInfo(ByVal blnFromFile As Boolean, ByVal InfoName As String, ByVal objCadPart As Object) As Double
        ' There is no Try here, so a failing CustomInfo call is raised to the caller; when
        ' blnFromFile is True the function falls through and returns 0.
        If blnFromFile = False Then
            Dim strValue As String, dblValue As Double, blnTrue As Boolean
            strValue = CStr(objCadPart.CustomInfo(InfoName))
            ' The last two characters of the stored text are passed separately, so "25.4mm" passes
            ' "mm".
            ExtractLinearValue(strValue, dblValue, 4, Right(strValue, 2), blnTrue)
            Return dblValue
        End If
    End Function
    Public Function GetDegreeValueCustomInfo(ByVal blnFromFile As Boolean, ByVal InfoName As String, ByVal objCadPart As Object) As Double
        If blnFromFile = False Then
            Dim strValue As String, dblValue As Double, blnTrue As Boolean
            strValue = CStr(objCadPart.CustomInfo(InfoName))
            ExtractDegreeValue(strValue, dblValue, 4, blnTrue)
            Return dblValue
        Else : Return 0.0#
        End If
    End Function
    Public Function GetYesNoCustomInfo(ByVal blnFromFile As Boolean, ByVal InfoName As String, ByVal objCadPart As Object) As Boolean
        If blnFromFile = False Then
            Dim strValue As Object
            strValue = objCadPart.CustomInfo(InfoName)
            ' Only the exact values "Yes" and "No" are matched; any other value falls through to
            ' the default False.
            If strValue = "Yes" Then
                Return True
            ElseIf strValue = "No" Then
                Return False
            End If
        Else : Return False
        End If
    End Function
    Public Function GetSimpleValueCustomInfo(ByVal blnFromFile As Boolean, ByVal InfoName As String, ByVal objCadPart As Object) As Double
        If blnFromFile = False Then
            Dim strValue As String, dblValue As Double, blnTrue As Boolean
            strValue = CStr(objCadPart.CustomInfo(InfoName))
            ExtractSimpleValue(strValue, dblValue, 4, blnTrue)
            Return dblValue
        Else : Return 0.0#
        End If
    End Function
#End Region

#End Region




    Public Function GetOpenCADDoc() As Object
        objCAD = GetCAD()
        objCAD.Visible = True
        Return objCAD.ActiveDoc
    End Function
End Module
