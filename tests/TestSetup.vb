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
        Dim f As Form1 = GearTrax.My.MyProject.Forms.Form1
        ' Started afresh: no options object and an empty options folder, whatever the machine holds.
        If Not f.Visible Then UseTempOptionsFolder() : objOptions = Nothing
        Dim strLanguages As String = Path.Combine(Path_Options(), "Languages")
        If Not Directory.Exists(strLanguages) Then
            Directory.CreateDirectory(strLanguages)
            For Each strFile In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Documents", "Languages"))
                File.Copy(strFile, Path.Combine(strLanguages, Path.GetFileName(strFile)))
            Next
        End If
        ' Mono's file dialog opens on the Desktop folder and stops on a message box without it.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        If Not f.Visible Then f.Show()
        ' A refused licence check turns the CAD functions off (EnableGearTrax(False)); at start they are on.
        blnCAD_Functions_Disabled = False
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Path_Options is GearTrax in the user's application data, under Mono $XDG_CONFIG_HOME: a new temp folder.</summary>
    Function UseTempOptionsFolder() As String
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "gtx_" & Guid.NewGuid.ToString("N"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", strDir)
        Return strDir
    End Function

    ''' <summary>
    ''' The started program's spur pair (Form1_Load's CreateAssemblies) as the current assembly, put back
    ''' to its start values: 18 and 28 teeth, 10 diametral pitch, 20° coarse pitch, inch, not turned
    ''' (the graphics window's animation turns it).
    ''' </summary>
    Sub DefaultSpurPair()
        StartedForm1()
        objAssemblyGearTeq = objSpurAssy
        blnDoNotRecalculate = False
        objAPSpurGear1.sngMateCompensateAngle = 0
        For Each s As Spur In {objSpurGear1, objSpurGear2}
            s.Units = ciUnits.Inches
            s.Gear_Standard = Spur.Standards.Coarse_Pitch_Involute_20deg
            s.Helix_Angle = "0"
            s.Pitch_Diametral = "10"
            s.Addendum_Modification_Coefficient = "0"
            s.Backlash = "0"
        Next
        objSpurGear1.Number_of_teeth = "18"
        objSpurGear2.Number_of_teeth = "28"
    End Sub
End Module

''' <summary>
''' Answers the modal windows (message boxes, file dialogs, forms shown with ShowDialog) that a job
''' shows, so a test can run the job through its menu item without hanging. A Windows Forms timer
''' ticks inside the modal loop and answers the newest modal window it has not answered yet.
''' </summary>
Friend Module TestDialogs
    Private Const Inst As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    ''' <summary>
    ''' Runs job and answers each modal window it shows, in turn: a DialogResult closes it with that
    ''' result; a String is typed into a file dialog as the file name and confirmed; an
    ''' Action(Of Form) is run on the form, which is then closed with OK if still open. Windows past
    ''' the answers given are cancelled. Returns what each window said: a message box's text,
    ''' otherwise the window's title.
    ''' </summary>
    Function Answering(job As Action, ParamArray answers() As Object) As List(Of String)
        Dim shown As New List(Of String)
        Dim answered As New List(Of Form)
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick,
            Sub()
                Dim dlg As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not answered.Contains(f))
                If dlg Is Nothing Then Exit Sub
                answered.Add(dlg)
                Dim fldText = dlg.GetType.GetField("msgbox_text", Inst)
                shown.Add(If(fldText IsNot Nothing, CStr(fldText.GetValue(dlg)), dlg.Text))
                Dim answer As Object = If(shown.Count <= answers.Length, answers(shown.Count - 1), DialogResult.Cancel)
                If TypeOf answer Is String Then
                    ' Mono's file dialog form: its owner is the FileDialog, whose name box and
                    ' Open/Save button do what the user's typing and click do.
                    Dim fd As FileDialog = CType(dlg.GetType.GetField("owner", Inst).GetValue(dlg), FileDialog)
                    CType(GetType(FileDialog).GetField("fileNameComboBox", Inst).GetValue(fd), ComboBox).Text = CStr(answer)
                    GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Inst).Invoke(fd, {Nothing, EventArgs.Empty})
                ElseIf TypeOf answer Is Action(Of Form) Then
                    CType(answer, Action(Of Form))(dlg)
                    If dlg.Visible Then dlg.DialogResult = DialogResult.OK
                Else
                    dlg.DialogResult = CType(answer, DialogResult)
                End If
            End Sub
        tmr.Start()
        Try
            job()
        Finally
            tmr.Stop()
            tmr.Dispose()
        End Try
        Return shown
    End Function
End Module
