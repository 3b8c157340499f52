Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Soap
Imports GearTrax.Formulas

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Last form position seen by Form1_Move, so a Move event that reports the same Left and Top as
    ''' before returns without calling Tether; values pass through CShort, which raises an overflow
    ''' error for a coordinate outside the Short range.
    ''' </summary>
    Private shtLastLeft As Short
    Private shtLastTop As Short

    ''' <summary>
    ''' The text at focus time is kept for a later escape, and the background is recolored only when
    ''' objActiveControl is none of the five listed custom control kinds: an editable box turns
    ''' AliceBlue and a read-only box turns LightGray. When one of those kinds is active, the color
    ''' is left as it was.
    ''' </summary>
    Private Sub Text1_GotFocus(ByVal sender As Object,
   ByVal e As System.EventArgs) Handles Text1.GotFocus
        myTextAtStart = Text1.Text ' unchanged text - use this incase they want to escape

        ' The five TypeOf tests are joined with And, not AndAlso, so every test is evaluated, and
        ' a match on any one of them skips the recoloring entirely.
        If Not TypeOf objActiveControl Is LabelKC And
           Not TypeOf objActiveControl Is ButtonTxtKC And
           Not TypeOf objActiveControl Is CheckBoxKC And
           Not TypeOf objActiveControl Is SideButtonKC And
           Not TypeOf objActiveControl Is TabsKC Then

            ' The early Exit Sub stops the LightGray line below from overwriting the editable
            ' color, so only one of the two colors is ever applied.
            If Text1.ReadOnly = False Then
                Text1.BackColor = Color.AliceBlue
                Exit Sub
            End If
            Text1.BackColor = Color.LightGray
        End If
    End Sub
    Private Sub Form1_Move(sender As Object, e As EventArgs) Handles Me.Move
        If objOptions.Tether_Graphics_Form Then frmGearTrax.Focus() ' makes it come up when they click the form
        If shtLastLeft = Me.Left And shtLastTop = Me.Top Then Exit Sub ' no meaningful movement
        ' The new position is stored before Tether runs, so the next Move with unchanged
        ' coordinates returns early; for example, a second event at (100, 50) after one at (100,
        ' 50) does nothing, while one at (120, 50) stores the new values and tethers.
        shtLastLeft = CShort(Me.Left)
        shtLastTop = CShort(Me.Top)
        ' Reached only after a real position change; Form1_ResizeEnd and Form1_Resize call Tether
        ' with the same option flag.
        Call Tether(objOptions.Tether_Graphics_Form)
    End Sub

    ''' <summary>
    ''' No position filter is applied here, because a finished resize can change the size without
    ''' changing Left and Top, and the Move check would then skip it.
    ''' </summary>
    Private Sub Form1_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        Call Tether(objOptions.Tether_Graphics_Form)
    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize, Me.Shown
        ' InitializeComponent's resize comes before the form exists, and Tether and frmGearTrax read Form1;
        ' Shown then shows and places frmGearTrax.
        If Not Me.IsHandleCreated Then Exit Sub
        ' frmGearTrax is not made visible while Form1 is minimized; restoring the window changes
        ' its size, which raises Resize again and shows it then.
        If Not Me.WindowState = FormWindowState.Minimized Then
            frmGearTrax.Visible = True
        End If
        ' The title's left edge, not its center, is set to the form's horizontal midpoint; a Width
        ' of 800 gives a Left of 400.
        lblFormTitle.Left = CShort(Me.Width / 2)

        ' Every side button gets its left edge 18 pixels inside the form's outer Width; a Width of
        ' 800 gives each of them a Left of 782.
        Dim shtOffset As Short
        shtOffset = 18
        btnCADspur.Left = CShort(Me.Width - shtOffset)
        btnPlanetSpur.Left = CShort(Me.Width - shtOffset)
        btnHubSpur.Left = CShort(Me.Width - shtOffset)
        btnBalanceSpur.Left = CShort(Me.Width - shtOffset)
        btnInspectSpur.Left = CShort(Me.Width - shtOffset)
        btnSizingSpur.Left = CShort(Me.Width - shtOffset)
        btnOptionsSpur.Left = CShort(Me.Width - shtOffset)
        btnCADbevel.Left = CShort(Me.Width - shtOffset)
        btnHubBevel.Left = CShort(Me.Width - shtOffset)
        btnInspectBevel.Left = CShort(Me.Width - shtOffset)
        btnCADsprocket.Left = CShort(Me.Width - shtOffset)
        btnHubSprocket.Left = CShort(Me.Width - shtOffset)
        btnCADGearBelt.Left = CShort(Me.Width - shtOffset)
        btnHubGearBelt.Left = CShort(Me.Width - shtOffset)
        btnCADBeltPulley.Left = CShort(Me.Width - shtOffset)
        btnHubBeltPulley.Left = CShort(Me.Width - shtOffset)
        btnCADWormGearSet.Left = CShort(Me.Width - shtOffset)
        btnHubWormGearSet.Left = CShort(Me.Width - shtOffset)
        btnInspectWormGearSet.Left = CShort(Me.Width - shtOffset)
        btnCADspline.Left = CShort(Me.Width - shtOffset)
        btnInspectSpline.Left = CShort(Me.Width - shtOffset)
        btnChartSpline.Left = CShort(Me.Width - shtOffset)
        btnOptionsSpline.Left = CShort(Me.Width - shtOffset)
        btnCADcycloidal.Left = CShort(Me.Width - shtOffset)
        btnCADelliptical.Left = CShort(Me.Width - shtOffset)
        ' Tether runs on every Resize and on Shown after the buttons are placed, so the graphics
        ' form is positioned against the final width.
        Call Tether(Default1.objOptions.Tether_Graphics_Form)
    End Sub ' form_Resize
    ''' <summary>
    ''' Chooses the current tab's component by tabGearTraxSelectedIndex (0 to 8) and passes it to
    ''' CreateDataFile in Text format. An index outside 0 to 8 matches no Case and writes nothing.
    ''' </summary>
    Private Sub mnuCreateTextFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCreateTextFile.Click
        ' use this code to create text file 
        Select Case tabGearTraxSelectedIndex
            Case 0 ' spurs
                CreateDataFile(DataFileType.Text, objAPSpurGear2)
            Case 1 ' bevels
                ' Yes writes objAPBevel01 and No writes objAPBevel02. Any other result, including
                ' closing the box, which returns Cancel, falls into the empty Else and writes
                ' nothing.
                Dim result = MessageBox.Show("Click Yes for the Pinion, No for the Gear or Cancel to quit.", "GearTrax", MessageBoxButtons.YesNoCancel)
                If result = DialogResult.Yes Then
                    CreateDataFile(DataFileType.Text, objAPBevel01)
                ElseIf result = DialogResult.No Then
                    CreateDataFile(DataFileType.Text, objAPBevel02)
                Else
                End If
            Case 2 ' sprocket
                CreateDataFile(DataFileType.Text, objAPSprocket01)
            Case 3 ' geared belt
                CreateDataFile(DataFileType.Text, objAPGearBelt01)
            Case 4 ' pulley belt
                CreateDataFile(DataFileType.Text, objAPPulley01)
            Case 5 ' worm
                CreateDataFile(DataFileType.Text, objAPWorm01)
            Case 6 ' spline
                CreateDataFile(DataFileType.Text, objAPSplineINT)
            ' Tabs 7 and 8 pass the cycloidal and elliptical component objects.
            Case 7
                CreateDataFile(DataFileType.Text, objAPCycloidal)
            Case 8
                CreateDataFile(DataFileType.Text, objAPElliptical1)
        End Select


    End Sub
    ''' <summary>
    ''' The same tab-to-component mapping as the text-file handler, but with DataFileType.CSV; the
    ''' text, CSV and Excel handlers repeat the mapping, so a new tab must be added to all three.
    ''' </summary>
    Private Sub mnuCreateCSVFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCreateCSVFile.Click
        ' use this code to create comma delimited file
        Select Case tabGearTraxSelectedIndex
            Case 0 ' spurs
                CreateDataFile(DataFileType.CSV, objAPSpurGear2)
            Case 1 ' bevels
                Dim result = MessageBox.Show("Click Yes for the Pinion, No for the Gear or Cancel to quit.", "GearTrax", MessageBoxButtons.YesNoCancel)
                If result = DialogResult.Yes Then
                    CreateDataFile(DataFileType.CSV, objAPBevel01)
                ElseIf result = DialogResult.No Then
                    CreateDataFile(DataFileType.CSV, objAPBevel02)
                Else
                End If
            Case 2 ' sprocket
                CreateDataFile(DataFileType.CSV, objAPSprocket01)
            Case 3 ' geared belt
                CreateDataFile(DataFileType.CSV, objAPGearBelt01)
            Case 4 ' pulley belt
                CreateDataFile(DataFileType.CSV, objAPPulley01)
            Case 5 ' worm
                CreateDataFile(DataFileType.CSV, objAPWorm01)
            Case 6 ' spline
                CreateDataFile(DataFileType.CSV, objAPSplineINT)
            Case 7
                CreateDataFile(DataFileType.CSV, objAPCycloidal)
            Case 8
                CreateDataFile(DataFileType.CSV, objAPElliptical1)
        End Select

    End Sub

    ''' <summary>
    ''' This handler only flips the item's Checked state and sets no other field.
    ''' </summary>
    Private Sub mnuToolsReverseAnimationDirection_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsReverseAnimationDirection.Click
        ' use to reverse the direction of the animation
        If mnuToolsReverseAnimationDirection.Checked Then
            mnuToolsReverseAnimationDirection.Checked = False
        Else
            mnuToolsReverseAnimationDirection.Checked = True
        End If

    End Sub

    Private Sub mnuToolsOpenInstallFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsOpenInstallFolder.Click
        ' Opens Explorer on the folder the executable started from.
        Process.Start("explorer.exe", Application.StartupPath)
    End Sub

    Private Sub AboutGearTraxToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutGearTraxToolStripMenuItem.Click
        frmAbout.ShowDialog()
    End Sub
    Private Sub mnuHelpHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelpHelp.Click
        ' The help file is expected in a Documents folder beside the executable. Existence is
        ' checked first, so a missing file and a failed launch give different messages, and only
        ' the launch failure includes the exception text.
        Dim strFileName As String : strFileName = Application.StartupPath & "\Documents\GearTraxHelp.chm"
        If File.Exists(strFileName) Then
            Try
                Process.Start(strFileName)
            Catch ex As Exception
                MessageBox.Show("The " & strFileName & " could not be opened. " & ex.Message, "GearTrax", MessageBoxButtons.OK)
            End Try
        Else
            MessageBox.Show("The " & strFileName & " could not be located.", "GearTrax", MessageBoxButtons.OK)
        End If

    End Sub

    Private Sub mnuHelpGearTraxManual_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelpGearTraxManual.Click
        ' Follows the same pattern as the help file, but any launch failure is reported as needing
        ' a PDF viewer, and the exception text is not shown.
        Dim strFileName As String : strFileName = Application.StartupPath & "\Documents\GearTraxManual.pdf"
        If File.Exists(strFileName) Then
            Try
                Process.Start(strFileName)
            Catch ex As Exception
                MessageBox.Show("The GearTraxManual.pdf requires Adobe Acrobat.", "GearTrax", MessageBoxButtons.OK)
            End Try
        Else
            MessageBox.Show("The " & Application.StartupPath & "\Documents\GearTraxManual.pdf" & " could not be located.", "GearTrax", MessageBoxButtons.OK)
        End If

    End Sub
    Private Sub mnuFileCaptureToClipboard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileCaptureToClipboard.Click
        ' CaptureForm1 leaves the new bitmap in m_Image, which the form keeps; the clipboard
        ' receives that object, and the next capture disposes it.
        CaptureForm1()
        Clipboard.SetDataObject(m_Image)
        MessageBox.Show("The image was saved to the clipboard.", "GearTrax - Capture to clipboard")
    End Sub
    ''' <summary>
    ''' Hides MenuStrip1, waits, then copies the form's drawing surface from 0,0 into a bitmap sized
    ''' to the form's outer Width and Height, and keeps a clone in m_Image for the clipboard and
    ''' save handlers.
    ''' </summary>
    Private Sub CaptureForm1()
        MenuStrip1.Visible = False
        exitFlag = False
        ' The wait between hiding the menu and the copy lets the form repaint without the menu
        ' before its pixels are read.
        Pause(500)
        ' Bind a graphics object to the window.
        Using f As Graphics = Me.CreateGraphics()
            ' Create bitmap in memory.
            Dim tempBit As New Bitmap(Me.Width, Me.Height, f)
            ' Create graphics object in memory.
            Using g As Graphics = Graphics.FromImage(tempBit)
                ' Get the device context of the window.
                Dim dc1 As IntPtr = f.GetHdc
                ' Get the device context of the image in memory.
                Dim dc2 As IntPtr = g.GetHdc
                ' Copy the window image into the image in memory (SRCCOPY).
                GDI32.BitBlt(dc2, 0, 0, Me.Width, Me.Height, dc1, 0, 0, &HCC0020)
                ' Clone the captured image.
                If m_Image IsNot Nothing Then m_Image.Dispose()
                ' Cloning gives m_Image its own bitmap, so disposing tempBit below does not affect
                ' it. The previous m_Image is disposed first, so only the latest capture is held.
                m_Image = CType(tempBit.Clone, Bitmap)
                ' Release the device contexts.
                f.ReleaseHdc(dc1)
                ' Both device contexts are released before the Graphics objects are disposed. The
                ' explicit Dispose calls and the closing Using blocks dispose f and g twice, which
                ' the IDisposable contract allows.
                g.ReleaseHdc(dc2)
                ' Dispose of the objects.
                f.Dispose()
                g.Dispose()
                tempBit.Dispose()
            End Using
        End Using

    End Sub
    ''' <summary>
    ''' Suspends redraw on frmGearTrax and shows a busy cursor while a .gtx file is chosen and
    ''' opened, then reloads the controls from the opened pair. Both the OK path and the cancel path
    ''' restore blnRedraw to True and the cursor to Arrow.
    ''' </summary>
    Private Sub mnuFileConvertLegacyGearTrax_Click(sender As Object, e As EventArgs) Handles mnuFileConvertLegacyGearTrax.Click
        With frmGearTrax
            objGearTeq.Cursor = Cursors.AppStarting
            .blnRedraw = False
            .OpenFileDialog1.CheckFileExists = True
            .OpenFileDialog1.ShowReadOnly = False
            .OpenFileDialog1.Filter = "GearTrax File *.gtx|*.gtx"
            .OpenFileDialog1.FilterIndex = 2
            .OpenFileDialog1.Title = "Open GearTrax File"
            If .OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                OpenGearTraxFile(.OpenFileDialog1.FileName)
                ReassignComponentsToControlsKC() : ResetValuesAll() ' the screen shows the new pair, as after Open
            Else
                ' cancel was pressed
                .blnRedraw = True
                objGearTeq.Cursor = Cursors.Arrow
                Exit Sub
            End If
            .blnRedraw = True
            objGearTeq.Cursor = Cursors.Arrow
        End With
    End Sub

    ''' <summary>
    ''' Does nothing when there are no assembly positions. Otherwise it clears the compensate angle
    ''' of Item(1), then resets the current tab's view: cI becomes 1, the origin goes to the center
    ''' of picScreen, and the NS and EW offsets become 0. Then it zooms to fit and repaints. A 640
    ''' by 480 picScreen puts the origin at (320, 240).
    ''' </summary>
    Private Sub mnuViewRedrawFitAll_Click(sender As Object, e As EventArgs) Handles mnuViewRedrawFitAll.Click
        If objAssemblyGearTeq.colAssyPositions.Count <> 0 Then
            Dim objAssyPos As AssyPosition
            ' Item(1) is the only position whose mate compensate angle is reset; other entries
            ' keep theirs.
            objAssyPos = CType(objAssemblyGearTeq.colAssyPositions.Item(1), AssyPosition)
            objAssyPos.sngMateCompensateAngle = 0

            With frmGearTrax
                ' These arrays are indexed by tab, so only the current tab's pan and zoom are
                ' reset, and the other tabs keep their view state.
                .cI(tabGearTraxSelectedIndex) = 1
                .sngZeroX(tabGearTraxSelectedIndex) = CSng(.picScreen.Width / 2)
                .sngZeroY(tabGearTraxSelectedIndex) = CSng(.picScreen.Height / 2)
                .sngNS(tabGearTraxSelectedIndex) = 0
                .sngEW(tabGearTraxSelectedIndex) = 0

                ' zoom to the image
                .subZoomToFit()
                ' The repaint is skipped when picScreen is Nothing, after the zoom has already
                ' been computed.
                If .picScreen IsNot Nothing Then .picScreen.Refresh()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Outside PRO mode the click is a silent no-op; the three XY handlers differ only in the
    ''' FileType passed.
    ''' </summary>
    Private Sub mnuToolsCreateXYExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsCreateXYExcel.Click
        If PROMode Then    ' only available in pro mode
            frmGearTrax.CreateInvoluteXYFile(FileType.Excel)
        End If
    End Sub

    Private Sub mnuToolsCreateXYText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsCreateXYText.Click
        If PROMode Then    ' only available in pro mode
            frmGearTrax.CreateInvoluteXYFile(FileType.Text)
        End If
    End Sub

    Private Sub mnuToolsCreateXYCSV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsCreateXYCSV.Click
        If PROMode Then    ' only available in pro mode
            frmGearTrax.CreateInvoluteXYFile(FileType.CSV)
        End If
    End Sub


    ''' <summary>
    ''' Unlike the XY exports, the XYZ surface export is not gated by PROMode.
    ''' </summary>
    Private Sub mnuToolsCreateXYZSurfaceFileText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsCreateXYZSurfaceFileText.Click
        CreateXYZSurfaceFile(FileType.Text)
    End Sub
    ''' <summary>
    ''' The same tab-to-component mapping as the text and CSV handlers, with DataFileType.Excel; the
    ''' bevel tab again asks which of its two components to write.
    ''' </summary>
    Private Sub mnuCreateExcelFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCreateExcelFile.Click
        ' use this code to create Excel file
        Select Case tabGearTraxSelectedIndex
            Case 0 ' spurs
                CreateDataFile(DataFileType.Excel, objAPSpurGear2)
            Case 1 ' bevels
                Dim result = MessageBox.Show("Click Yes for the Pinion, No for the Gear or Cancel to quit.", "GearTrax", MessageBoxButtons.YesNoCancel)
                If result = DialogResult.Yes Then
                    CreateDataFile(DataFileType.Excel, objAPBevel01)
                ElseIf result = DialogResult.No Then
                    CreateDataFile(DataFileType.Excel, objAPBevel02)
                Else
                End If
            Case 2 ' sprocket
                CreateDataFile(DataFileType.Excel, objAPSprocket01)
            Case 3 ' geared belt
                CreateDataFile(DataFileType.Excel, objAPGearBelt01)
            Case 4 ' pulley belt
                CreateDataFile(DataFileType.Excel, objAPPulley01)
            Case 5 ' worm
                CreateDataFile(DataFileType.Excel, objAPWorm01)
            Case 6 ' spline
                CreateDataFile(DataFileType.Excel, objAPSplineINT)
            Case 7
                CreateDataFile(DataFileType.Excel, objAPCycloidal)
            Case 8
                CreateDataFile(DataFileType.Excel, objAPElliptical1)
        End Select

    End Sub

    ''' <summary>
    ''' The menu item's Checked state is copied into Show_Assembly_Readout, the options are saved,
    ''' and then picScreen is repainted so the drawing picks up the new setting.
    ''' </summary>
    Private Sub mnuPROShowAlertReadout_Click(sender As Object, e As EventArgs) Handles mnuPROShowAlertReadout.Click
        If mnuPROShowAlertReadout.Checked = True Then
            objOptions.Show_Assembly_Readout = True
        Else
            objOptions.Show_Assembly_Readout = False
        End If
        SaveOptionsGTX()
        Call frmGearTrax.picScreen.Refresh()
    End Sub

    Private Sub mnuPROEditModel_Click(sender As Object, e As EventArgs) Handles mnuPROEditModel.Click
        frmCadEditModelsGTX.ShowDialog()
    End Sub

    Private Sub mnuOpenLegacyBySWPart_Click(sender As Object, e As EventArgs) Handles mnuOpenLegacyBySWPart.Click
        LinkLegacyGTX(False) ' Open requires False
        ReassignComponentsToControlsKC() : ResetValuesAll() ' the screen shows the linked pair, as after Convert legacy file
        ' this causes the *, save, etc to be updated on the tab
        Call UpdateTABs()
    End Sub

    ''' <summary>
    ''' LinkGTX's return value is stored in frmGearTrax.LinkedID. Unlike the legacy link handler,
    ''' this one does not call ReassignComponentsToControlsKC or ResetValuesAll.
    ''' </summary>
    Private Sub mnuOpenBySWPart_Click(sender As Object, e As EventArgs) Handles mnuOpenBySWPart.Click
        ' load by part number
        With frmGearTrax
            .LinkedID = LinkGTX()
        End With
        ' this causes the *, save, etc to be updated on the tab
        Call UpdateTABs()
    End Sub

    ''' <summary>
    ''' An entry is opened only when its text ends in "gtx" in any letter case, so "C:\A\pair.GTX"
    ''' opens and "notes.txt" does not. Strings.Right returns the whole text when it is shorter than
    ''' three characters.
    ''' </summary>
    Private Sub mnuNewRecentFilesItem0_Click(sender As Object, e As EventArgs) Handles mnuNewRecentFilesItem0.Click
        ' Use the most recently used file.
        Dim itemText As String = mnuNewRecentFilesItem0.Text
        If Strings.Right(itemText, 3).ToLower = "gtx" Then
            OpenAssembly(itemText)
        End If
        ' Called whether or not the entry was opened, so the text stays in the recent list even
        ' when it is not a .gtx name.
        objOptions.AddRecentFile(itemText)
    End Sub
    ''' <summary>
    ''' Identical to item 0 but reads item 1's text; items 2 through 9 follow the same pattern, one
    ''' handler per menu entry.
    ''' </summary>
    Private Sub mnuNewRecentFilesItem1_Click(sender As Object, e As EventArgs) Handles mnuNewRecentFilesItem1.Click
        ' Use the most recently used file.
        Dim itemText As String = mnuNewRecentFilesItem1.Text
        If Strings.Right(itemText, 3).ToLower = "gtx" Then
            OpenAssembly(itemText)
        End If
        objOptions.AddRecentFile(itemText)
    End Sub
    Private Sub mnuNewRecentFilesItem2_Click(sender As Object, e As EventArgs) Handles mnuNewRecentFilesItem2.Click
        ' use the most recently used file
        Dim itemText As String = mnuNewRecentFilesItem2.Text
        If Strings.Right(itemText, 3).ToLower = "gtx" Then
            OpenAssembly(itemText)
        End If
        objOptions.AddRecentFile(itemText)
    End Sub
    Private Sub mnuNewRecentFilesItem3_Click(sender As Object, e As EventArgs) Handles mnuNewRecentFilesItem3.Click
        ' Use the most recently used file.
        Dim itemText As String = mnuNewRecentFilesItem3.Text
        If Strings.Right(itemText, 3).ToLower = "gtx" Then
            OpenAssembly(itemText)
        End If
        objOptions.AddRecentFile(itemText)
    End Sub
    Private Sub mnuNewRecentFilesItem4_Click(sender As Object, e As EventArgs) Handles mnuNewRecentFilesItem4.Click
        ' Use the most recently used file.
        Dim itemText As String = mnuNewRecentFilesItem4.Text
        If Strings.Right(itemText, 3).ToLower = "gtx" Then
            OpenAssembly(itemText)
        End If
        objOptions.AddRecentFile(itemText)
    End Sub
    Private Sub mnuNewRecentFilesItem5_Click(sender As Object, e As EventArgs) Handles mnuNewRecentFilesItem5.Click
        ' Use the most recently used file.
        Dim itemText As String = mnuNewRecentFilesItem5.Text
        If Strings.Right(itemText, 3).ToLower = "gtx" Then
            OpenAssembly(itemText)
        End If
        objOptions.AddRecentFile(itemText)
    End Sub
    Private Sub mnuNewRecentFilesItem6_Click(sender As Object, e As EventArgs) Handles mnuNewRecentFilesItem6.Click
        ' Use the most recently used file.
        Dim itemText As String = mnuNewRecentFilesItem6.Text
        If Strings.Right(itemText, 3).ToLower = "gtx" Then
            OpenAssembly(itemText)
        End If
        objOptions.AddRecentFile(itemText)
    End Sub
    Private Sub mnuNewRecentFilesItem7_Click(sender As Object, e As EventArgs) Handles mnuNewRecentFilesItem7.Click
        ' Use the most recently used file.
        Dim itemText As String = mnuNewRecentFilesItem7.Text
        If Strings.Right(itemText, 3).ToLower = "gtx" Then
            OpenAssembly(itemText)
        End If
        objOptions.AddRecentFile(itemText)
    End Sub
    Private Sub mnuNewRecentFilesItem8_Click(sender As Object, e As EventArgs) Handles mnuNewRecentFilesItem8.Click
        ' Use the most recently used file.
        Dim itemText As String = mnuNewRecentFilesItem8.Text
        If Strings.Right(itemText, 3).ToLower = "gtx" Then
            OpenAssembly(itemText)
        End If
        objOptions.AddRecentFile(itemText)
    End Sub
    Private Sub mnuNewRecentFilesItem9_Click(sender As Object, e As EventArgs) Handles mnuNewRecentFilesItem9.Click
        ' Use the most recently used file.
        Dim itemText As String = mnuNewRecentFilesItem9.Text
        If Strings.Right(itemText, 3).ToLower = "gtx" Then
            OpenAssembly(itemText)
        End If
        objOptions.AddRecentFile(itemText)
    End Sub

    ''' <summary>
    ''' Has no body; clicking View only opens its drop-down.
    ''' </summary>
    Private Sub mnuView_Click(sender As Object, e As EventArgs) Handles mnuView.Click

    End Sub

    ''' <summary>
    ''' Captures the form, puts the image on the clipboard, saves it as a JPEG in the user's
    ''' application data folder, and opens it with the shell's default program for that file type. A
    ''' launch failure is caught and ignored, so the user gets no message.
    ''' </summary>
    Private Sub mnuFileCaptureToPaint_Click(sender As Object, e As EventArgs) Handles mnuFileCaptureToPaint.Click
        CaptureForm1()
        Clipboard.SetDataObject(m_Image)
        ' The file name is fixed, so each capture overwrites the previous one.
        Dim strFile As String = Path.Combine(Application.UserAppDataPath, "GearTraxTempSave1.jpg")
        m_Image.Save(strFile, ImageFormat.Jpeg)
        Try
            Process.Start(strFile)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Has no body, so choosing this menu item does nothing.
    ''' </summary>
    Private Sub mnuToolsCreateDataSheet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsCreateDataSheet.Click
    End Sub
    Private Sub mnuToolsCADToolsDrawSpline_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsCADToolsDrawSpline.Click
        ' Shown modally, so Form1 waits until the sketch dialog closes.
        frmCADSketchSpline.ShowDialog()
    End Sub

    ''' <summary>
    ''' Returns Name_Assembly of the current tab's assembly object. For an index outside 0 to 8, no
    ''' Case assigns the result, so the function returns Nothing. No member inside the With block
    ''' uses frmGearTrax.
    ''' </summary>
    Public Function GetAssemblyName() As String
        With frmGearTrax
            Select Case tabGearTraxSelectedIndex
                Case 0
                    GetAssemblyName = objSpurAssy.Name_Assembly
                Case 1
                    GetAssemblyName = objBevelAssy.Name_Assembly
                Case 2
                    GetAssemblyName = objSprocketAssy.Name_Assembly
                Case 3
                    GetAssemblyName = objGearBeltAssy.Name_Assembly
                Case 4
                    GetAssemblyName = objPulleyAssy.Name_Assembly
                Case 5
                    GetAssemblyName = objWormAssy.Name_Assembly
                Case 6
                    GetAssemblyName = objSplineAssy.Name_Assembly
                Case 7
                    GetAssemblyName = objCycloidalAssy.Name_Assembly
                Case 8
                    GetAssemblyName = objEllipticalAssy.Name_Assembly

            End Select
        End With
    End Function
    ''' <summary>
    ''' Pre-fills the dialog with the current tab's assembly name. On OK, it renames the assembly
    ''' and its components after the chosen file and writes objAssemblyGearTeq as SOAP. On cancel,
    ''' it shows a message and exits before any file or name is touched.
    ''' </summary>
    Private Sub mnuFileSaveAsAssembly_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileSaveAsAssembly.Click
        With frmGearTrax
            ' The formatter uses a File streaming context and is used only on the OK path, after
            ' the names have been updated.
            Dim saveFormat As New SoapFormatter(Nothing, New StreamingContext(StreamingContextStates.File))

            ' default model name to part name for insert part
            ' do not change the Extender name
            ' note, this does not change the Named view
            ' which must be set in CAD SolidWorks after the save
            ' See shtCADNumber case statements
            Select Case tabGearTraxSelectedIndex
                Case 0
                    .SaveFileDialog1.FileName = objSpurAssy.Name_Assembly
                Case 1
                    .SaveFileDialog1.FileName = objBevelAssy.Name_Assembly
                Case 2
                    .SaveFileDialog1.FileName = objSprocketAssy.Name_Assembly
                Case 3
                    .SaveFileDialog1.FileName = objGearBeltAssy.Name_Assembly
                Case 4
                    .SaveFileDialog1.FileName = objPulleyAssy.Name_Assembly
                Case 5
                    .SaveFileDialog1.FileName = objWormAssy.Name_Assembly
                Case 6
                    .SaveFileDialog1.FileName = objSplineAssy.Name_Assembly
                Case 7
                    .SaveFileDialog1.FileName = objCycloidalAssy.Name_Assembly
                Case 8
                    .SaveFileDialog1.FileName = objEllipticalAssy.Name_Assembly
            End Select

            .SaveFileDialog1.Filter = "GearTrax files *.gtx|*.gtx"
            .SaveFileDialog1.CheckFileExists = False
            .SaveFileDialog1.FilterIndex = 2
            .SaveFileDialog1.Title = "Save GearTrax File As"

            ' Choosing "C:\Work\Drive1.gtx" on the spur tab gives strNameOnly "Drive1", gear
            ' "Drive1Gear" and pinion "Drive1Pinion". Replace is case-sensitive by default, so
            ' only lowercase ".gtx" is removed, wherever it appears in the name.
            If (.SaveFileDialog1.ShowDialog() = DialogResult.OK) Then
                objAssemblyGearTeq.strFullAssyName = frmGearTrax.SaveFileDialog1.FileName
                Dim strFileNameOnly = Path.GetFileName(objAssemblyGearTeq.strFullAssyName).ToString
                Dim strNameOnly As String
                strNameOnly = Replace(strFileNameOnly, ".gtx", "")
                Select Case tabGearTraxSelectedIndex
                    Case 0
                        objSpurAssy.Name_Assembly = strNameOnly
                        objSpurGear2.Name_Component = strNameOnly & "Gear"
                        objSpurGear1.Name_Component = strNameOnly & "Pinion"

                    Case 1
                        objBevelAssy.Name_Assembly = strNameOnly
                        objBevel01.Name_Component = strNameOnly & "Pinion"
                        objBevel02.Name_Component = strNameOnly & "Gear"
                    Case 2
                        objSprocketAssy.Name_Assembly = strNameOnly
                        objSprocket01.Name_Component = strNameOnly & "Sprocket"
                    Case 3
                        objGearBeltAssy.Name_Assembly = strNameOnly
                        objGearBelt01.Name_Component = strNameOnly & "Pulley"
                    Case 4
                        objPulleyAssy.Name_Assembly = strNameOnly
                        objPulley01.Name_Component = strNameOnly & "Pulley"
                    ' The worm and cycloidal components take the bare name with no suffix, so on
                    ' those tabs the component name equals the assembly name.
                    Case 5
                        objWormAssy.Name_Assembly = strNameOnly
                        objWorm01.Name_Component = strNameOnly
                    Case 6
                        objSplineAssy.Name_Assembly = strNameOnly
                        objSplineEXT.Name_Component = strNameOnly & "EXT"
                        objSplineINT.Name_Component = strNameOnly & "INT"
                    Case 7
                        objCycloidalAssy.Name_Assembly = strNameOnly
                        objCycloidalSet.Name_Component = strNameOnly
                    Case 8
                        objEllipticalAssy.Name_Assembly = strNameOnly
                        objEllipticalGear.Name_Component = strNameOnly & "Gear"
                End Select
            Else
                ' cancel clicked
                Dim returnValue = MessageBox.Show("The GearTrax File was not saved.", "GearTrax", MessageBoxButtons.OK)
                Exit Sub
            End If
            ' The check is on strAssyPath, not on the chosen file name itself. The assembly and
            ' component names set above stay changed even when this branch reports that the path
            ' was not found.
            If DetermineIfDirectoryExists(objAssemblyGearTeq.strAssyPath) Then
                ' FileMode.Create replaces any existing file of that name, so saving over an
                ' earlier .gtx file overwrites it.
                Dim serializationFile As New FileStream(objAssemblyGearTeq.strFullAssyName, FileMode.Create)
                saveFormat.Serialize(serializationFile, objAssemblyGearTeq)
                serializationFile.Close()
                ' IsDirty is cleared, and the recent-file entry is added, only after the file has
                ' been written and closed.
                objAssemblyGearTeq.IsDirty = False
                'add to most recently used file list
                objOptions.AddRecentFile(objAssemblyGearTeq.strFullAssyName)
            Else
                MessageBox.Show("GearTrax File not saved, msg267995. Path not found: " & objAssemblyGearTeq.strAssyPath)
            End If

            ' this updates the TAB page names
            Call UpdateTABs()
        End With

    End Sub

End Class
