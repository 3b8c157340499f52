Option Infer Off
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Drawing.Imaging

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Serializes the current color style to the chosen file with a SOAP formatter; FileMode.Create
    ''' replaces an existing file of that name, and any failure while opening or writing is reported
    ''' to the user as the exception message.
    ''' </summary>
    Private Sub SaveColorStyle()
        With frmGearTrax.SaveFileDialog1
            .Title = "Save GearTrax Color Style File"
            .Filter = "GearTrax color style file *.gtxcsf|*.gtxcsf"
            .CheckFileExists = False
            .FilterIndex = 2
            .Title = "Save color style file As"
            If .ShowDialog = DialogResult.OK Then
                ' The File streaming context is handed to the serialization callbacks of the style
                ' object graph, the same context the load path uses.
                Dim objFormatter As New SoapFormatter(Nothing, New StreamingContext(StreamingContextStates.File))
                Try
                    Dim objDiskFile As New FileStream(frmGearTrax.SaveFileDialog1.FileName, FileMode.Create)
                    objFormatter.Serialize(objDiskFile, objOptions.Style)
                    objDiskFile.Close()
                Catch objError As Exception
                    MessageBox.Show(objError.Message, "GearTrax")
                End Try

            End If
        End With
    End Sub
    ''' <summary>
    ''' Reverses SaveColorStyle: after the dialog returns a file that exists, the file is
    ''' deserialized back into objOptions.Style, replacing the whole style object at once.
    ''' </summary>
    Private Sub LoadColorStyle()
        Dim myString As String
        Dim myFile As OpenFileDialog = frmGearTrax.OpenFileDialog1
        With myFile
            .CheckFileExists = True
            .ShowReadOnly = False
            .Filter = "*.gtxcsf|*.gtxcsf"
            .FilterIndex = 2
            .Title = "Load GearTrax Color Style File"
            .FileName = "*.gtxcsf"
            ' The extra File.Exists check means a typed name that does not exist on disk skips the
            ' load silently instead of raising an error.
            If .ShowDialog() = Windows.Forms.DialogResult.OK AndAlso System.IO.File.Exists(myFile.FileName) Then
                Try
                    Dim myStr As String = myFile.FileName

                    Dim objFormatter As New SoapFormatter(Nothing, New StreamingContext(StreamingContextStates.File))
                    ' The binder is assigned before Deserialize so that type lookup while the file
                    ' is read goes through SoapTypeBinder rather than the formatter's default
                    ' resolution.
                    objFormatter.Binder = New SoapTypeBinder
                    Try
                        If (DetermineIfFileExists(myStr)) Then ' New 2014.5.24.1
                            ' ConvertFile runs on the path before the FileStream is opened, so the
                            ' stream reads the file as it stands after that call.
                            ConvertFile(myStr)
                            Dim objDiskFile As New FileStream(myStr, FileMode.Open)
                            ' The cast fails with an exception if the file holds some other root
                            ' type; the inner Catch then shows its message and the current style
                            ' is left unchanged.
                            objOptions.Style = CType(objFormatter.Deserialize(objDiskFile), Style)
                            objDiskFile.Close()
                        Else
                            MessageBox.Show("The color style file could not be located. " & myStr, "GearTrax", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                        End If
                    Catch objError As Exception
                        MessageBox.Show(objError.Message, "GearTrax")
                    End Try
                Catch
                    MessageBox.Show("The color style was not imported.", "GearTrax", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                End Try
            End If
        End With
        ' The refresh runs on every exit path, including a cancelled dialog, so the screen is
        ' redrawn with whatever style is now current.
        frmGearTrax.picScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Writes the current language object under the name OpenLanguage looks for; with
    ''' cboLanguages.Text = "English" the file is Path_Options() &amp;
    ''' "\Languages\LanguageEnglish.gtxlng".
    ''' </summary>
    Private Sub SaveLanguage()
        Dim Path As String

        Path = CType(Path_Options() & "\Languages\" & "Language" & cboLanguages.Text & ".gtxlng", String)

        Dim objFormatter As New SoapFormatter(Nothing, New StreamingContext(StreamingContextStates.File))
        Try
            ' The Languages folder is not created here, so if it is missing the FileStream
            ' constructor throws and the message box reports it; OpenLanguage is the method that
            ' creates the folder.
            Dim objDiskFile As New FileStream(Path, FileMode.Create)
            objFormatter.Serialize(objDiskFile, objOptions.Language)
            objDiskFile.Close()
        Catch objError As Exception
            MessageBox.Show(objError.Message, "GearTrax")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the language selected in cboLanguages from the options folder, first seeding that
    ''' folder from the program's Documents\Languages copy when it does not exist yet.
    ''' </summary>
    Private Sub OpenLanguage()
        Dim strPath As String = Path_Options() & "\Languages\"
        Dim foo As Boolean = System.IO.Directory.Exists(strPath)
        If (foo = False) Then
            ' The folder is created and then filled with overwrite set to True, and this happens
            ' only when the folder was missing, so files edited later in the options folder are
            ' not replaced on later calls.
            System.IO.Directory.CreateDirectory(strPath)
            My.Computer.FileSystem.CopyDirectory(Application.StartupPath & "\Documents\Languages", strPath, True)
        End If
        Dim myFile As String
        ' The file name is built with the same "Language" & name & ".gtxlng" pattern used by
        ' SaveLanguage, ExportLanguage and the ImportLanguage filter, so all four agree on which
        ' file belongs to a combo entry.
        myFile = CType(strPath & "Language" & cboLanguages.Text & ".gtxlng", String)
        Dim objFormatter As New SoapFormatter(Nothing, New StreamingContext(StreamingContextStates.File))
        objFormatter.Binder = New SoapTypeBinder

        Try

            If (DetermineIfFileExists(myFile)) Then ' New 2014.5.24.1
                ConvertFile(myFile) ' Convert the file if necessary

                Dim objDiskFile As New FileStream(myFile, FileMode.Open)
                objOptions.Language = CType(objFormatter.Deserialize(objDiskFile), LanguageGTX)
                objDiskFile.Close()
                ' Labels are reset only after a successful deserialize; on a missing file or a
                ' read error the previous language object and its label texts stay in place.
                ResetLabelTextALL()
            Else
                MessageBox.Show("The language file could not be located. " & myFile, "GearTrax", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            End If
        Catch objError As Exception
            ' The path is appended to the message so the user can tell which language file failed.
            MessageBox.Show(objError.Message & " " & myFile, "GearTrax-OpenLanguage")
        End Try
    End Sub
    ''' <summary>
    ''' Writes the current language to a Languages subfolder of a user-chosen folder, using the same
    ''' file name pattern as SaveLanguage, so the exported file can later be brought back with
    ''' ImportLanguage.
    ''' </summary>
    Private Sub ExportLanguage()
        Dim strPath As String
        If frmGearTrax.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            strPath = frmGearTrax.FolderBrowserDialog1.SelectedPath
            ' CreateDirectory does nothing when the folder already exists, so this call is safe to
            ' repeat before every export.
            System.IO.Directory.CreateDirectory(strPath & "\Languages")

            strPath = CType(strPath & "\Languages\Language" & cboLanguages.Text & ".gtxlng", String)
            Dim objFormatter As New SoapFormatter(Nothing, New StreamingContext(StreamingContextStates.File))
            Try
                Dim objDiskFile As New FileStream(strPath, FileMode.Create)
                objFormatter.Serialize(objDiskFile, objOptions.Language)
                objDiskFile.Close()
                ' The confirmation is shown only when Serialize and Close both complete, because
                ' any exception jumps to the Catch first.
                MessageBox.Show(strPath & " has been saved.", "GearTrax", MessageBoxButtons.OK)
            Catch objError As Exception
                MessageBox.Show(objError.Message, "GearTrax")
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Copies a chosen language file into the options Languages folder under its own file name, so
    ''' it becomes loadable by OpenLanguage when cboLanguages.Text matches the part between
    ''' "Language" and ".gtxlng".
    ''' </summary>
    Private Sub ImportLanguage()
        With frmGearTrax
            Dim myString As String
            Dim myFile As OpenFileDialog = .OpenFileDialog1
            With myFile
                .CheckFileExists = True
                .ShowReadOnly = False
                .Filter = "Language Language*.gtxlng|Language*.gtxlng"
                .FilterIndex = 2
                .Title = "Import Language"
                .FileName = "Language*.gtxlng"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim strSoureFile, strDestFile As String
                    strSoureFile = myFile.FileName
                    ' Languages are read (OpenLanguage) and saved (SaveLanguage) in the options folder; the
                    ' program folder's copies only seed it on the first start.
                    strDestFile = Path_Options() & CType("\Languages\" & myFile.SafeFileName, String)
                    If File.Exists(strSoureFile) Then
                        Try
                            If File.Exists(strDestFile) Then
                                ' The prompt has three buttons, but only Yes copies; No and Cancel
                                ' both leave the existing file untouched.
                                If (MessageBox.Show("The language file already exists. Click Yes to overwrite the existing file.", "GearTrax", MessageBoxButtons.YesNoCancel) = Windows.Forms.DialogResult.Yes) Then
                                    File.Copy(strSoureFile, strDestFile, True)
                                End If
                            Else
                                ' Copy errors, such as a missing options Languages folder, land in
                                ' the Catch and produce the generic "not imported" message.
                                File.Copy(strSoureFile, strDestFile, True)
                            End If
                        Catch
                            MessageBox.Show("The language was not imported.", "GearTrax", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                        End Try
                    End If
                End If
            End With
        End With
    End Sub

    Private Sub RegistrationToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RegistrationToolStripMenuItem.Click
        ' The flag is set before ShowDialog, so it is already True when the registration form runs
        ' its own code; ShowDialog blocks until that form closes.
        frmGearTrax.blnLoadingRegistrationFromMenu = True
        frmRegistration.ShowDialog()
    End Sub

    ''' <summary>
    ''' Writes the tooth surface points of the selected spur, bevel or worm component as
    ''' comma-separated coordinates to a .txt file, then opens that file in Notepad.
    ''' </summary>
    Private Sub CreateXYZSurfaceFile(ByVal myFT As FileType)
        Dim myObject As Object
        Dim myAP As AssyPosition
        Dim i As Int16

        myObject = Nothing
        myAP = Nothing

        ' Tab 0 offers the two spur gears, tab 1 the two bevel gears and tab 5 the worm set; any
        ' other tab leaves myObject as Nothing, so the TypeOf test below fails and the final
        ' message is shown.
        Select Case tabGearTraxSelectedIndex
            Case 0
                Dim blnAnswer As DialogResult = MessageBox.Show("Click Yes for the Pinion, No for the Gear or Cancel to quit.", "GearTrax", MessageBoxButtons.YesNoCancel)
                If blnAnswer = Windows.Forms.DialogResult.Yes Then
                    myObject = objSpurGear1
                    myAP = objAPSpurGear1
                ElseIf blnAnswer = Windows.Forms.DialogResult.No Then
                    myObject = objSpurGear2
                    myAP = objAPSpurGear2
                Else
                    Exit Sub
                End If
            Case 1
                Dim blnAnswer As DialogResult = MessageBox.Show("Click Yes for the Pinion, No for the Gear or Cancel to quit.", "GearTrax", MessageBoxButtons.YesNoCancel)
                If blnAnswer = Windows.Forms.DialogResult.Yes Then
                    myObject = objBevel01
                    myAP = objAPBevel01
                ElseIf blnAnswer = Windows.Forms.DialogResult.No Then
                    myObject = objBevel02
                    myAP = objAPBevel02
                Else
                    Exit Sub
                End If
            Case 5
                myObject = objWorm01
                myAP = objAPWorm01

        End Select
        If TypeOf myObject Is WormGearSet Or TypeOf myObject Is Spur Or TypeOf myObject Is Bevel Then
            If TypeOf myObject Is Spur Then
                ' A spur with a crowning drop of 0.00001 or less is refused, because its tooth cut
                ' has no variation along the face.
                If CType(myObject, Spur).dblCrowningDrop <= 0.00001 Then
                    MessageBox.Show("The spur gear does not have a crowning drop so the tooth cut is a simple extrusion. Use Create XY file.", "GearTrax", MessageBoxButtons.YesNo)
                    Exit Sub
                End If
            End If

            With myObject
                Dim myString As String
                Dim strName As String
                ' strName, strPath and intNumOfSketches are read through late binding on the
                ' Object variable, so each of the three component types must expose members with
                ' these names.
                strName = CType(.strName, String)
                ' "File Not Saved" in strPath means the component has no folder yet, so the text
                ' file goes to My Documents; a component named "Pinion1" would then be written to
                ' MyDocuments\Pinion1.txt.
                If .strPath = "File Not Saved" Then
                    myString = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & strName & ".txt"
                Else
                    myString = .strPath & "\" & strName & ".txt"

                End If

                Try
                    ' Legacy VB file number 1 is used; FileClose(1) runs on both the success and
                    ' the error path so the number is released either way.
                    FileOpen(1, myString, OpenMode.Output)

                    Dim myGenericString, myComma As String
                    Dim myPFA As PartFeaturesALL
                    myComma = ", "
                    myPFA = Nothing
                    If TypeOf (myObject) Is WormGearSet Then
                        ' The part features are built once here and reused for every sketch in the
                        ' loop.
                        myPFA = CType(myObject, WormGearSet).PartCADGear(myAP)
                    ElseIf TypeOf (myObject) Is Spur Then
                        myPFA = CType(myObject, Spur).PartCAD(myAP, True)
                    ElseIf TypeOf (myObject) Is Bevel Then
                        myPFA = CType(myObject, Bevel).PartCAD(myAP, True)
                    End If

                    Dim mySpline As SplineCI
                    Dim o As Int16 = 40

                    For j As Int16 = 0 To .intNumOfSketches - 1
                        mySpline = Nothing
                        ' Each block of points is headed with a 1-based sketch label, so sketch
                        ' index 0 prints "Sketch 1".
                        PrintLine(1, "Sketch " & (j + 1).ToString)
                        If TypeOf myObject Is WormGearSet Then
                            Dim myWGS As WormGearSet
                            myWGS = CType(myObject, WormGearSet)
                            mySpline = CType(myPFA.SketchLoftTooth.Sketch(j).Entities.Item(1), SplineCI)
                            ' DB is read as a flat list of x, y, z triples; for a length of 9 the
                            ' loop visits i = 0, 3 and 6 and prints three points.
                            For i = 0 To mySpline.DB.Length - 2 Step 3
                                myGenericString = Math.Round(mySpline.DB(i), 9).ToString & myComma & _
                                                                        Math.Round(mySpline.DB(i + 1), 9).ToString & myComma & _
                                                                        Math.Round(mySpline.DB(i + 2), 9).ToString
                                PrintLine(1, myGenericString)
                                o = o + 1
                            Next

                        ElseIf TypeOf myObject Is Spur Then ' New 2019.27.6.3
                            Dim mySpur As Spur
                            mySpur = CType(myObject, Spur)
                            mySpline = CType(myPFA.SketchLoftTooth.Sketch(j).Entities.Item(1), SplineCI)
                            ' PartCAD is called again for every sketch to obtain the depth value
                            ' for sketch j, which becomes the Z coordinate of all that sketch's
                            ' points.
                            Dim dblDepth As Double = mySpur.PartCAD(myAP, True).SketchLoftTooth(j)
                            ' Spur spline data is read as x, y pairs, with z supplied by dblDepth;
                            ' for a length of 6 the loop visits i = 0, 2 and 4.
                            For i = 0 To mySpline.DB.Length - 2 Step 2
                                myGenericString = Math.Round(mySpline.DB(i), 9).ToString & myComma & _
                                                        Math.Round(mySpline.DB(i + 1), 9).ToString & myComma & _
                                                        Math.Round(dblDepth, 9).ToString
                                PrintLine(1, myGenericString)
                            Next

                        ElseIf TypeOf myObject Is Bevel Then
                            Dim myBev As Bevel
                            myBev = CType(myObject, Bevel)
                            ' Bevel profiles come from the sweep's sketches rather than from a
                            ' loft, but their data is still written as x, y, z triples.
                            mySpline = CType(myPFA.Sweep.SketchesCI(j).Entities.Item(1), SplineCI)
                            For i = 0 To mySpline.DB.Length - 2 Step 3
                                myGenericString = Math.Round(mySpline.DB(i), 9).ToString & myComma & _
                                                                Math.Round(mySpline.DB(i + 1), 9).ToString & myComma & _
                                                                Math.Round(mySpline.DB(i + 2), 9).ToString
                                PrintLine(1, myGenericString)

                            Next
                        End If
                    Next j
                    FileClose(1)
                Catch objError As Exception
                    ' The error is swallowed after closing the file, so Notepad is still launched
                    ' and shows whatever was written before the failure.
                    FileClose(1)
                End Try
                ' The path is wrapped in double quotes (Chr(34)) so that folders containing spaces
                ' reach Notepad as a single argument.
                Dim myFullString As String = CType("notepad.exe " & Chr(34) & myString & Chr(34), String)

                Try
                    Dim myProgramID As Double
                    ' Shell returns the process ID; a launch failure is ignored by the empty
                    ' Catch.
                    myProgramID = Shell(myFullString, AppWinStyle.NormalFocus)
                Catch
                End Try
            End With
        Else
            MessageBox.Show("The component type must be a spur (with crowning drop), bevel or worm gear type to create a XYZ surface file.", "GearTrax", MessageBoxButtons.YesNo)
        End If
    End Sub

    Private Sub Form1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' A negative X means the window sits off screen, as happens after minimizing; only X is
        ' restored from myLocationAtMinimize, and the current Y is kept.
        If Me.Location.X < 0 Then
            Me.Location = New Point(myLocationAtMinimize.X, Me.Location.Y)
        End If
    End Sub

    Private Sub PIX_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIX.MouseEnter
        frmGearTrax.picScreen2.Refresh()
    End Sub

    Private Sub List1_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles List1.KeyUp
    End Sub
    Private Sub mnuHelpCheckForUpdate_Click(sender As System.Object, e As System.EventArgs) Handles mnuHelpCheckForUpdate.Click
        CheckForUpdateUser()
    End Sub

    Private Sub CreateAnInvoluteXYFileToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CreateAnInvoluteXYFileToolStripMenuItem.Click

    End Sub

    Private Sub PIX_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PIX.KeyPress
        ' Typing is only redirected into Text1 while the mouse is still at the position stored in
        ' myMouseTBLoation.
        If myMouseTBLoation = MousePosition Then
            Text1.Visible = True
            Text1.Enabled = True
            ' Return is not appended, so pressing Enter only moves focus into the box; every other
            ' character is added to the end of its current text.
            If e.KeyChar <> CType(ChrW(Keys.Return), Char) Then Text1.Text = Text1.Text & CType(e.KeyChar, String)
            Text1.Focus()
            ' After the text is selected, the next key typed into Text1 replaces the whole entry
            ' instead of being added to it.
            Text1.SelectAll()
        End If
        ' The key is marked handled in every case, including when the mouse has moved, so PIX
        ' never processes key presses itself.
        e.Handled = True
    End Sub

    Private Sub mnuPROToolsCreateDXFFile_Click(sender As System.Object, e As System.EventArgs) Handles mnuPROToolsCreateDXFFile.Click
        frmGearTrax.subCreateDXF()
    End Sub

    Private Sub mnuToolsGeneralOptions_Click(sender As System.Object, e As System.EventArgs) Handles mnuToolsGeneralOptions.Click
        ' Retract is called before the tab index changes.
        Retract()
        ' Index 9 is the options page; the previous index is remembered only when leaving another
        ' page, so opening options twice does not overwrite the page to return to with 9.
        If tabGearTraxSelectedIndex <> 9 Then
            tabGearTraxLastSelectedIndex = tabGearTraxSelectedIndex
        End If

        ' colActive is switched to the options control collection before the index is set to 9.
        colActive = colControlsOptions

        'Load and display the controls
        tabGearTraxSelectedIndex = 9

    End Sub

    Private Sub mnuHelpLicense_Click(sender As System.Object, e As System.EventArgs) Handles mnuHelpLicense.Click
        Dim myFileName As String = Application.StartupPath & "\LicenseGTX.txt"
        If File.Exists(myFileName) Then
            Try
                ' Process.Start opens the text file with whatever program Windows associates with
                ' .txt files; a failure to start it is reported by the Catch.
                Dim Notepad As System.Diagnostics.Process = System.Diagnostics.Process.Start(myFileName)
            Catch objError As Exception
                MessageBox.Show("The GearTrax license could not be displayed.", "GearTrax", MessageBoxButtons.OK)
            End Try
        Else
            MessageBox.Show("The " & Application.StartupPath & "\LicenseGTX.txt license file could not be located.", "GearTrax", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub mnuHelpMediaPage_Click(sender As System.Object, e As System.EventArgs) Handles mnuHelpMediaPage.Click
        ' The page opens in the default browser through the shell; this call has no exception
        ' handling.
        System.Diagnostics.Process.Start("http://www.gearvendor.example/media.htm")
    End Sub


    Private Sub Form1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Text1.Visible Then
        End If
    End Sub

    Private Sub PIX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PIX.KeyDown
        If myMouseTBLoation = MousePosition Then
        End If
    End Sub

    ''' <summary>
    ''' While a numeric up-down control is active and Text1 holds a number, the Up and Down keys
    ''' step the value and immediately commit it.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        If TypeOf objActiveControl Is NumericUpDownBoxKC Then
            If IsNumeric(Text1.Text) Then
                If (e.KeyData = Keys.Up) Then
                    If TypeOf objActiveComponent Is Elliptical Then
                        ' Elliptical components step by 4 instead of 1, so "10" becomes "14" on
                        ' Up, where other components would give "11".
                        Text1.Text = (Val(Text1.Text) + 4).ToString
                    Else
                        Text1.Text = (Val(Text1.Text) + 1).ToString
                    End If
                    ' sender is Text1, so its text, already updated on the line above, is passed
                    ' by late binding to the commit routine; Exit Sub then keeps the Down check
                    ' from running on the same key.
                    NumericUpDownBoxKC_LostFocus(sender.text)
                    Exit Sub
                End If
                If (e.KeyData = Keys.Down) Then
                    If TypeOf objActiveComponent Is Elliptical Then
                        Text1.Text = (Val(Text1.Text) - 4).ToString
                    Else
                        Text1.Text = (Val(Text1.Text) - 1).ToString
                    End If
                    NumericUpDownBoxKC_LostFocus(sender.text)
                    Exit Sub
                End If
            End If
        ElseIf TypeOf objActiveControl Is NotesButtonKC Then
            Dim myKeyValue As Int32
            If e.KeyValue <> Keys.Shift OrElse e.KeyValue <> Keys.Return Then
                myKeyValue = e.KeyValue
            End If
        End If
    End Sub

    Private Sub PIX_LoadCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles PIX.LoadCompleted

    End Sub

    Private Sub PIX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIX.Click
        ' Clearing TopMost on both forms lets other windows come in front while the graphics form
        ' is tethered.
        If objOptions.Tether_Graphics_Form Then
            frmGearTrax.TopMost = False
            Me.TopMost = False
        End If
    End Sub

    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Closing this form also closes the main form.
        frmGearTrax.Close()
    End Sub

End Class
