Partial Public Class Form1

    ''' <summary>
    ''' Reads the newest version from the file the UpdateCheckPath setting names (its first line the
    ''' version, its second the download page) and compares it with this program's version. Returns
    ''' Nothing when the file can't be read.
    ''' </summary>
    Friend Function NewerVersionAvailable(ByRef strDownloadPage As String) As Boolean?
        updaterModulePath = System.Configuration.ConfigurationManager.AppSettings("UpdateCheckPath")
        strDownloadPage = ""
        If String.IsNullOrEmpty(updaterModulePath) Then Return Nothing
        Try
            Dim strLines() As String
            Using myClient As New Net.WebClient
                strLines = myClient.DownloadString(updaterModulePath).Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            End Using
            If strLines.Length > 1 Then strDownloadPage = strLines(1).Trim
            Return New Version(strLines(0).Trim) > GetType(Form1).Assembly.GetName().Version
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>At start: tells the user only when a newer version is found.</summary>
    Private Sub CheckForUpdate()
        Dim strPage As String = ""
        If NewerVersionAvailable(strPage) = True Then
            MessageBox.Show("A newer version of GearTrax is available." & vbCrLf & strPage, "GearTrax - Check for update", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>Help > Check for update: tells the user what the check found.</summary>
    Private Sub CheckForUpdateUser()
        Dim strPage As String = ""
        Dim blnNewer As Boolean? = NewerVersionAvailable(strPage)
        If Not blnNewer.HasValue Then
            MessageBox.Show("The update information could not be read from " & updaterModulePath & ".", "GearTrax - Check for update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf blnNewer.Value Then
            MessageBox.Show("A newer version of GearTrax is available." & vbCrLf & strPage, "GearTrax - Check for update", MessageBoxButtons.OK)
        Else
            MessageBox.Show("This is the newest version of GearTrax.", "GearTrax - Check for update", MessageBoxButtons.OK)
        End If
    End Sub
End Class
