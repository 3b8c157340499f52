Imports System.ComponentModel

Partial Public Class Form1

    ''' <summary>
    ''' Tools > Create a data sheet: every value the property grid shows for the component at myAP,
    ''' beside its mate's (the component of the parent position) where it has one, written as an
    ''' Excel sheet, a padded text table or CSV. Text and CSV go beside the saved assembly (in My
    ''' Documents while it is not saved) and open in Notepad.
    ''' </summary>
    Public Sub CreateDataFile(ByVal myFileType As DataFileType, ByVal myAP As AssyPosition)
        Dim colComps As New List(Of Object)
        If myAP.objParentAssyPosition IsNot Nothing AndAlso myAP.objParentAssyPosition.objComponent IsNot Nothing Then
            colComps.Add(myAP.objParentAssyPosition.objComponent)
        End If
        colComps.Add(myAP.objComponent)

        Dim oldCI As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US", False)
        Try
            ' Header row, then one row per property: category, term, one value per component.
            Dim arRows As New List(Of String())
            Dim arHead As New List(Of String) From {"CATEGORY", "TERM"}
            For Each objC In colComps
                arHead.Add(CStr(CallByName(objC, "strName", CallType.Get)))
            Next
            arRows.Add(arHead.ToArray)
            ' The rows of every component, each once: the mate's own values (e.g. an internal spline's space widths) too.
            Dim colDone As New List(Of String)
            For Each pd As PropertyDescriptor In colComps.SelectMany(Function(o) TypeDescriptor.GetProperties(o, New Attribute() {BrowsableAttribute.Yes}).Cast(Of PropertyDescriptor))
                If colDone.Contains(pd.Name) Then Continue For
                colDone.Add(pd.Name)
                Dim arRow As New List(Of String) From {pd.Category, Replace(pd.DisplayName, "_", " ")}
                For Each objC In colComps
                    Dim strValue As String = ""
                    Try
                        Dim objValue As Object = TypeDescriptor.GetProperties(objC, New Attribute() {BrowsableAttribute.Yes})(pd.Name).GetValue(objC)
                        If objValue IsNot Nothing Then strValue = Replace(objValue.ToString, "_", " ")
                    Catch ex As Exception
                    End Try
                    arRow.Add(strValue)
                Next
                arRows.Add(arRow.ToArray)
            Next
            Dim intCols As Integer = arHead.Count

            If myFileType = DataFileType.Excel Then
                Dim objExcelDoc As Object
                Try
                    objExcelDoc = CreateObject("Excel.Application")
                    objExcelDoc.Visible = True
                    objExcelDoc.Workbooks.Add()
                    objExcelDoc.Sheets.Add()
                Catch ex As Exception
                    MessageBox.Show("Excel is not available on this computer.", "GearTrax", MessageBoxButtons.OK)
                    Exit Sub
                End Try
                Dim arSheet(arRows.Count - 1, intCols - 1) As Object
                For r As Integer = 0 To arRows.Count - 1
                    For c As Integer = 0 To intCols - 1
                        arSheet(r, c) = arRows(r)(c)
                    Next
                Next
                objExcelDoc.Range("a1:" & Chr(Asc("a") + intCols - 1) & arRows.Count).Value = arSheet
                Exit Sub
            End If

            Dim strName As String = objAssemblyGearTeq.strSimpleAssyName
            If strName = "" Then strName = CStr(CallByName(myAP.objComponent, "strName", CallType.Get))
            Dim strFile As String = objAssemblyGearTeq.strAssyPath
            If strFile = "" Then strFile = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\"
            strFile &= strName & If(myFileType = DataFileType.CSV, ".csv", ".txt")

            Dim sb As New Text.StringBuilder
            If myFileType = DataFileType.CSV Then
                For Each arRow In arRows
                    sb.AppendLine(String.Join(",", arRow.Select(Function(s) """" & Replace(s, """", """""") & """")))
                Next
            Else
                ' Each column is as wide as its widest entry, plus two spaces.
                Dim arWidth(intCols - 1) As Integer
                For Each arRow In arRows
                    For c As Integer = 0 To intCols - 1
                        arWidth(c) = Math.Max(arWidth(c), arRow(c).Length + 2)
                    Next
                Next
                sb.AppendLine("DATA SHEET")
                sb.AppendLine("Name: " & strName)
                sb.AppendLine("Date: " & Date.Now.ToLongDateString)
                sb.AppendLine()
                For Each arRow In arRows
                    For c As Integer = 0 To intCols - 1
                        sb.Append("|" & arRow(c).PadRight(arWidth(c)))
                    Next
                    sb.AppendLine("|")
                Next
            End If
            IO.File.WriteAllText(strFile, sb.ToString)
            Try
                Shell("notepad.exe """ & strFile & """", AppWinStyle.NormalFocus)
            Catch ex As Exception
            End Try
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCI
        End Try
    End Sub
End Class
