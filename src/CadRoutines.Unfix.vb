' Unfixes one named component in the active CAD document by selecting it by name and then calling
' UnfixComponent on the assembly object the caller passes in.
Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing.Drawing2D
Imports System.Security.Permissions
Imports System.ComponentModel
Imports System.Collections.Concurrent

Partial Module CadRoutines

#Region "Temp Part Section"

    Public Sub UnfixPartCad(ByVal objCadAssy As Object, ByVal strPart As String)
        Dim swApp = DirectCast(GetCAD(), SldWorks.SldWorks), swModel As SldWorks.ModelDoc2
        If swApp IsNot Nothing Then
            swModel = swApp.IActiveDoc2
            If swModel IsNot Nothing Then
                Dim swAssy As Object = swModel.SelectionManager
                ' Append is False, so this selection replaces any earlier one; the unfix call
                ' below relies on it.
                swModel.Extension.SelectByID2(strPart, "COMPONENT", 0, 0, 0, False, 0, Nothing, 0)
                ' Any exception from the unfix is discarded, so the caller gets no error.
                Try
                    objCadAssy.UnfixComponent()
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

#End Region

End Module
