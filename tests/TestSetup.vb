Imports System.IO
Imports System.Windows.Forms

' The program keeps its state in module globals, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module TestProgram
    ''' <summary>
    ''' Form1's default instance, shown as the program shows it at start (Form1_Load runs). On a first
    ''' start the program copies its language files from its own folder into the options folder;
    ''' under the test host its folder is the host's, so the test copies them first.
    ''' </summary>
    Function StartedForm1() As Form1
        Dim strLanguages As String = Path.Combine(Path_Options(), "Languages")
        If Not Directory.Exists(strLanguages) Then
            Directory.CreateDirectory(strLanguages)
            For Each strFile In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Documents", "Languages"))
                File.Copy(strFile, Path.Combine(strLanguages, Path.GetFileName(strFile)))
            Next
        End If
        Dim f As Form1 = GearTrax.My.MyProject.Forms.Form1
        If Not f.Visible Then f.Show()
        Application.DoEvents()
        Return f
    End Function
End Module
