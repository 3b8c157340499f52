' Exports the profile of the part on the active tab to Excel, a text file, a DXF drawing or a CSV
' file. It also rescales the drawing when the picture box resizes and lets the mouse move or
' resize the form. The export asks which member of the set to use and reads that object's flat x,y
' coordinate array. It reshapes the array into rows of x, y and a zero z, then passes the rows to
' the chosen writer. The resize handler compares the new picture size with the size stored in bo
' and bp, rescales per-tab values, then stores the new size for the next comparison.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Soap
Imports Microsoft.Win32

Partial Public Class frmGearTrax
   Inherits System.Windows.Forms.Form

#Region "Spur Gear Variables"

   'Variables used in the Spur Gear code
   Dim bo As Integer    'Width of Picture Window
   ''' <summary>
   ''' bo and bp hold the picScreen size from the previous resize, and picScreen_Resize scales
   ''' against them. While either is zero, no scaling is done.
   ''' </summary>
   Dim bp As Integer    'Height of Picture Window

   '**********************************************************
   'Mouse cursor variables

#End Region

#Region "Output To File"

   'Create a output file for 2D Spur, this allows the transfer of braphic into a CAD system
   Public Sub CreateInvoluteXYFile(ByVal myFT As FileType)
      '****************************************************************************************
      'This routine pulls data from the baseline DB array
      'and creates the file for export
      Dim myType As Object = Nothing
      ' myAP is only read by the rack branch of the DXF export, where it is passed to PartCAD.
      Dim myAP As AssyPosition = Nothing
      Dim sngRadius As Double
      Dim bolrev As Boolean = False 'This flag is used for lid with multiple sets
      ' Each tab picks the object to export and its assembly position, or exits. Bevel, worm and
      ' any other tab only show a message.
      Select Case DefaultGTX.tabGearTraxSelectedIndex
         Case frmGearTrax_TABINDEX.Spur

            Dim result As DialogResult = MessageBox.Show("Click Yes for the Pinion, No for the Gear or Cancel to quit.", "GearTrax", MessageBoxButtons.YesNoCancel)
            If result = System.Windows.Forms.DialogResult.Yes Then
               myType = DefaultGTX.objSpurGear1
               myAP = DefaultGTX.objAPSpurGear1
            ElseIf result = System.Windows.Forms.DialogResult.No Then
               myType = DefaultGTX.objSpurGear2
               myAP = DefaultGTX.objAPSpurGear2
            Else
               Exit Sub
            End If
         Case frmGearTrax_TABINDEX.Involute_Splines
            Dim result As DialogResult = MessageBox.Show("Click Yes for the Internal, No for the External or Cancel to quit.", "GearTrax", MessageBoxButtons.YesNoCancel)
            If result = System.Windows.Forms.DialogResult.Yes Then
               myType = DefaultGTX.objSplineINT
               myAP = DefaultGTX.objAPSplineINT
            ElseIf result = System.Windows.Forms.DialogResult.No Then
               myType = DefaultGTX.objSplineEXT
               myAP = DefaultGTX.objAPSplineEXT
            Else
               Exit Sub
            End If
         Case frmGearTrax_TABINDEX.CycloidalGears
            ' A dual cycloidal set holds two profiles, so the user chooses one. Any other
            ' cycloidal set exports its first profile without asking.
            If DefaultGTX.objCycloidalSet.Type_of_Set = CycloidalSet.TypeOfSet.Dual_Cycloidal Then
               Dim result As DialogResult = MessageBox.Show("Click Yes for the Internal, No for the External or Cancel to quit.", "GearTrax", MessageBoxButtons.YesNoCancel)
               If result = System.Windows.Forms.DialogResult.Yes Then
                  myType = DefaultGTX.objCycloidalSet
                  myAP = DefaultGTX.objAPCycloidal
                  ' bolrev set here makes the data step read myDB2 instead of myDB.
                  bolrev = True
               ElseIf result = System.Windows.Forms.DialogResult.No Then
                  myType = DefaultGTX.objCycloidalSet
                  myAP = DefaultGTX.objAPCycloidal
               Else
                  Exit Sub
               End If
            Else
               myType = DefaultGTX.objCycloidalSet
               myAP = DefaultGTX.objAPCycloidal
            End If
         Case frmGearTrax_TABINDEX.BevelGears
            MessageBox.Show("For Bevel gears, use the 'Create a XYZ Surface File' option.", "GearTrax", MessageBoxButtons.OK)
            Exit Sub
         Case frmGearTrax_TABINDEX.WormGears
            MessageBox.Show("For Worm gears, use the 'Create a XYZ Surface File' option.", "GearTrax", MessageBoxButtons.OK)
            Exit Sub
         Case Else
            MessageBox.Show("This feature is only available for spur and involute splines.", "GearTrax", MessageBoxButtons.OK)
            Exit Sub
      End Select

      ' Cycloidal sets are checked on points per lobe. The involute types are checked on the
      ' global involute precision. Either check lets the user cancel, and any other object type
      ' ends the export silently.
      If TypeOf myType Is Spur Or TypeOf myType Is SplineExternal Or TypeOf myType Is SplineInternal Or TypeOf myType Is Elliptical Or TypeOf myType Is CycloidalSet Then
         If TypeOf myType Is CycloidalSet Then
            If (DefaultGTX.objCycloidalSet.intPointsPerLobes < 100) Then
               If (MessageBox.Show("The number of points per lobe is less than 100.  Would you like to continue?", "GearTrax", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No) Then
                  Exit Sub
               End If
            End If
         Else
            If ((Default1.objOptions.Involute_Precision = Options.InvolutePrecision.Low) Or (Default1.objOptions.Involute_Precision = Options.InvolutePrecision.Medium)) Then
               If (MessageBox.Show("The involute precision is set to " & Default1.objOptions.Involute_Precision.ToString & ". High or Very High is recommended if the geometry will be used to create a manufactuered the part.  Would you like to continue?", "GearTrax", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No) Then
                  Exit Sub
               End If
            End If
         End If
      Else
         Exit Sub
      End If

      Dim a As Integer
      Dim arrOutputFile(,) As Single
      Dim myDB() As Double
      Dim strGFX As String
      'create data array up file output 
      If TypeOf (myType) Is Spur Then
         Dim mySpur As Spur = myType
         ' The ReDim is replaced at once by the assignment below, so myDB ends up as whatever the
         ' returned array is. Here myDB is called with three flags, unlike the plain myDB read for
         ' the other types.
         ReDim myDB(mySpur.myDB.Length - 1)
         myDB = mySpur.myDB(False, False, True)
         ReDim arrOutputFile(((mySpur.myDB.Length / 2)), 2)
      ElseIf TypeOf (myType) Is CycloidalSet Then
         ' bolrev is only True after choosing Internal on a dual cycloidal set, which selects the
         ' second profile array.
         If (bolrev = False) Then
            ReDim myDB(((myType.myDB.Length) - 1))
            myDB = myType.myDB
            ReDim arrOutputFile((myType.myDB.Length / 2), 2)
         Else
            ReDim myDB(((myType.myDB2.Length) - 1))
            myDB = myType.myDB2
            ReDim arrOutputFile((myType.myDB2.Length / 2), 2)
         End If
      Else
         ReDim myDB(((myType.myDB.Length) - 1))
         myDB = myType.myDB
         ReDim arrOutputFile((myType.myDB.Length / 2), 2)
      End If

      ' myDB stores points as alternating x and y values, so point a is at indexes 2a and 2a+1.
      ' For example, {1,2,3,4,5,6} yields rows (1,2,0), (3,4,0) and (5,6,0), with a running 0 to
      ' 2.
      For a = 0 To myDB.Length / 2 - 1
         arrOutputFile(a, 0) = myDB(a * 2)
         arrOutputFile(a, 1) = myDB(a * 2 + 1)
         arrOutputFile(a, 2) = 0
      Next

      Select Case myFT
         Case FileType.Excel
            'Excel format output file
            strGFX = "a1:C" & (myDB.Length / 2).ToString
            ' The Excel range covers columns A to C and one row per point. Six values in myDB give
            ' "a1:C3".
            Dim intabortretry As Integer
            Dim objXL As Object

            ' OkCancel (1) plus AbortRetryIgnore (2) adds up to 3, the Yes/No/Cancel button set,
            ' which is why the result is compared with Yes and No. Yes means a new Excel instance
            ' with a new workbook, No means add a sheet to a running Excel, and Cancel exits.
            intabortretry = MsgBox("Would you like to create a new Excel Workbook?" & vbCr & "Or select No to add a sheet to the existing workbook.", MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore)

            If intabortretry = MsgBoxResult.Yes Then
               'Create the initial workbook
               Try
                  objXL = CreateObject("Excel.Application")
                  objXL.Visible = True
                  objXL.Workbooks.Add()
               Catch ex As Exception
                  MessageBox.Show("Excel is not available on this computer.", "GearTrax", MessageBoxButtons.OK)
                  Exit Sub
               End Try
            ElseIf (intabortretry = MsgBoxResult.No) Then
               'Get the acitve excel application. 
               Try
                  ' GetObject with no path attaches to a running Excel. If none is running, a new
                  ' instance is started instead.
                  objXL = GetObject(, "Excel.Application")
                  objXL.Visible = True
               Catch ex1 As Exception
                  'Create the initial workbook
                  Try
                     objXL = CreateObject("Excel.Application")
                     objXL.Visible = True
                  Catch ex As Exception
                     MessageBox.Show("Excel could not be started.", "GearTrax", MessageBoxButtons.OK)
                     Exit Sub
                  End Try
               End Try

               'If there are no worksheets available, catch the exception
               Try
                  ' Adding a sheet fails when the Excel instance has no open workbook. In that
                  ' case a workbook is added first and then the sheet.
                  objXL.Sheets.Add()
               Catch ex4 As Exception
                  'There are no worksheets is the workbook.  Add a new workbook.
                  objXL.Workbooks.Add()
                  objXL.Sheets.Add()
               End Try

            Else
               Exit Sub
            End If

            ' Assigning the 2D array to the range fills it in one call, with row a of the array
            ' going to sheet row a+1 and the three columns to A, B and C.
            objXL.Range(strGFX).Value = arrOutputFile

            ' Exit Sub returns at once after the Excel branch, without reaching the end of the
            ' Select.
            Exit Sub

         Case (FileType.Text)
            'Text file output

            Dim a1 As String
            Dim strText As String = ""

            ' "File Not Saved" in strpath marks a part with no saved location. The output then
            ' goes to My Documents, named after the part.
            If myType.strpath = "File Not Saved" Then
               strText = My.Computer.FileSystem.SpecialDirectories.MyDocuments + "\" + myType.strName + ".txt"
            Else
               strText = myType.strpath & "\" & myType.strName & ".txt"
            End If

            ' Passing False for append overwrites any existing file of the same name.
            Dim objTextFile As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(strText, False)
            For a = 0 To myDB.Length / 2 - 1
               ' Only x and y are written: x padded to 12 characters, then y. The zero z column is
               ' left out.
               objTextFile.WriteLine(arrOutputFile(a, 0).ToString.PadRight(12) & arrOutputFile(a, 1).ToString)
            Next

            objTextFile.Close()

            ' The file is opened in Notepad through Shell, and any failure to start it is ignored.
            a1 = "notepad.exe " & Chr(34) & strText & Chr(34)

            Try
               Shell(a1, AppWinStyle.NormalFocus, False)
            Catch ex As Exception
            End Try

         Case FileType.DXF

            Dim strDXFFile As String = ""
            ' The save dialog starts with an empty file name. Nothing is written unless the user
            ' confirms a path.
            SaveFileDialog1.FileName = strDXFFile
            SaveFileDialog1.CheckFileExists = False
            SaveFileDialog1.Filter = "GearTrax DXF Files *.DXF|*.DXF"
            SaveFileDialog1.FilterIndex = 2

            If SaveFileDialog1.ShowDialog = DialogResult.OK Then
               strDXFFile = SaveFileDialog1.FileName
               Dim objDXFFile As IO.TextWriter = Nothing

               Try
                  objDXFFile = File.CreateText(strDXFFile)
               Catch ex As Exception
                  MessageBox.Show("The DXF file is not available for writing.", "GearTrax", MessageBoxButtons.OK)
                  Exit Sub
               End Try

               objDXFFile.NewLine = ControlChars.CrLf

               ' DXF is written as pairs of lines, a group code then its value. " 0" starts an
               ' item and " 2" names the section, here ENTITIES, which holds all drawn geometry.
               objDXFFile.WriteLine(" 0") 'Begin
               objDXFFile.WriteLine("SECTION")
               objDXFFile.WriteLine(" 2")
               objDXFFile.WriteLine("ENTITIES")

               ' A rack has no centre, so its outline comes from the sketch entities of its CAD
               ' part instead of from a circle and point spline.
               Dim blRack As Boolean = False
               If TypeOf myType Is Spur Then
                  If CType(myType, Spur).External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                     blRack = True
                  End If
               End If

               If blRack = True Then
                  ' PartCAD is given the assembly position chosen above. Lines are copied as
                  ' lines, arcs become full circles, and any other entity type is skipped.
                  Dim colX As Collection = CType(myType, Spur).PartCAD(myAP, True).SketchExtrudeTooth.SketchCI.Entities
                  Dim e As Object
                  For Each e In colX
                     If TypeOf e Is LineCI Then
                        Dim myLine As LineCI = e
                        CadRoutines.DrawDxfLine(System.Math.Round(myLine.Xs, 6), System.Math.Round(myLine.Ys, 6), System.Math.Round(myLine.Xe, 6), System.Math.Round(myLine.Ye, 6), "Cam", objDXFFile)
                     ElseIf TypeOf e Is ArcByCSECI Then
                        Dim myArc As ArcByCSECI = e
                        ' The radius is the distance from the arc centre to its end point. A
                        ' centre of (0,0) and end of (3,4) give R = 5.
                        Dim R As Double = Sqrt((myArc.Xc - myArc.Xe) ^ 2 + (myArc.Yc - myArc.Ye) ^ 2)
                        CadRoutines.DrawDxfCircle(System.Math.Round(myArc.Xc, 6), System.Math.Round(myArc.Yc, 6), System.Math.Round(R, 6), "Cam", objDXFFile)
                     End If
                  Next
               Else
                  ' The reference circle uses the minor diameter for internal gears and splines
                  ' and the major diameter for external ones. It is centred on the origin, where
                  ' the profile points are drawn.
                  If TypeOf myType Is Spur Then
                     Dim mySpur As Spur = myType
                     If mySpur.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                        sngRadius = mySpur.dblMinorDiameter / 2
                     Else
                        sngRadius = mySpur.dblMajorDiameter / 2
                     End If
                  ElseIf TypeOf myType Is SplineExternal Then
                     sngRadius = myType.dblMajorDiameter / 2
                  ElseIf TypeOf myType Is SplineInternal Then
                     sngRadius = myType.dblMinorDiameter / 2
                  End If
                  CadRoutines.DrawDxfCircle(0, 0, sngRadius, "Cam", objDXFFile)
                  'Draw a line from the origin along the plus x-axis to 1.05 times the radius
                  CadRoutines.DrawDxfLine(0, 0, sngRadius * 1.05, 0, "Cam", objDXFFile)

                  ' The whole point array goes to one spline on the same "Cam" layer as the circle
                  ' and axis line.
                  CadRoutines.CreateDXF_Spline(myDB, "Cam", objDXFFile)

               End If

               ' Closing the ENTITIES section and writing EOF ends the DXF, and Close then flushes
               ' the file to disk.
               objDXFFile.WriteLine(" 0") 'End
               objDXFFile.WriteLine("ENDSEC")
               objDXFFile.WriteLine(" 0")
               objDXFFile.WriteLine("EOF")
               objDXFFile.WriteLine("")

               objDXFFile.Flush()
               objDXFFile.Close()

               ' Process.Start opens the file with whatever program the system links to .DXF
               ' files, and a failure is ignored.
               If MessageBox.Show(strDXFFile & " was created.  Would you like to open the file in the default DXF program?", "GearTrax", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
                  Try
                     System.Diagnostics.Process.Start(strDXFFile)
                  Catch ex As Exception
                  End Try
               End If
            End If


         Case FileType.CSV

            Dim strPF As String = ""
            Dim strG As String = myType.strName

            ' The CSV file uses the same naming and My Documents fallback as the text export.
            If myType.strpath = "File Not Saved" Then
               strPF = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & strG & ".csv"
            Else
               strPF = myType.strpath & "\" & strG & ".csv"
            End If

            ' File number 1 is opened with the legacy VB file functions. OpenMode.Output replaces
            ' any existing file, and FileClose(1) must run before Notepad opens the file.
            FileOpen(1, strPF, OpenMode.Output)

            ' Five header lines (name, path, date, time and a blank line) come before the point
            ' rows.
            PrintLine(1, "Name: " & strG)
            PrintLine(1, "Path: " & myType.strpath)
            PrintLine(1, "Date: " & Date.Now().ToLongDateString())
            PrintLine(1, "Time: " & Date.Now().ToLongTimeString())
            PrintLine(1)
            Dim a1 As String
            Dim b1 As String = Chr(34)
            ' Each row holds x, y and a literal "0.0" for z, each wrapped in double quotes. For
            ' example: "1","2","0.0".
            For a = 0 To myDB.Length / 2 - 1
               PrintLine(1, (b1 & (arrOutputFile(a, 0)).ToString & b1 & "," & b1 & arrOutputFile(a, 1).ToString & b1 & "," & b1 & "0.0" & b1))
            Next
            FileClose(1)

            a1 = "notepad.exe " & Chr(34) & strPF & Chr(34)

            Try
               Dim d As Double = Shell(a1, AppWinStyle.NormalFocus, False)
            Catch ex As Exception
            End Try

      End Select

   End Sub

#End Region

   ''' <summary>
   ''' Refuses to open the sizing form while the legacy full involute tooth option is set. Otherwise
   ''' it shows a beta notice and opens frmSizing only if the user clicks OK.
   ''' </summary>
   Private Sub OpenSizing()


      'Stop the user if the legacy full involute in options is selected
      If Default1.objOptions.Tooth_Creation = Options.enmToothCreation.Legacy_Full_Involute Then
         MessageBox.Show("The Legacy Full Involute option is selected. The sizing module will not calculate with this optiopn active.", "GearTrax", MessageBoxButtons.OKCancel)
         Exit Sub
      End If
      Dim objDR As DialogResult = MessageBox.Show("The Spur/Helical Sizing module is being made available to trial and PRO users during the Beta release. Most likely there will be an upcharge for this module when it is released. The output data has not been fully tested at this time. Please do not rely on this data alone. Any feedback would be greatly appreciated!", "GearTrax", MessageBoxButtons.OKCancel)

      If objDR = DialogResult.OK Then
         frmSizing.Show()
      End If

   End Sub

   Private Sub picScreen_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles picScreen.Resize
      If Not DefaultGTX.objGearTeq Is Nothing Then
         ' While the tooth viewer tab is selected, the last tab selected before it is rescaled.
         Dim TSI As Short = DefaultGTX.tabGearTraxSelectedIndex
         If TSI = frmGearTrax_TABINDEX.GearToothViewer Then
            TSI = DefaultGTX.tabGearTraxLastSelectedIndex
         End If
         Dim intNewWidth As Integer = Me.picScreen.Width
         Dim intNewHeight As Integer = Me.picScreen.Height
         'Get New Ratio
         Dim sngNewRat1 As Single = Sqrt(intNewHeight ^ 2 + intNewWidth ^ 2) / Sqrt(bp ^ 2 + bo ^ 2)
         Dim sngNewRatx As Single = intNewWidth / bo
         Dim sngNewRaty As Single = intNewHeight / bp

         ' Scaling is skipped until a size has been stored, and for tabs at or past the viewer
         ' index, which have no cI or origin entries adjusted here.
         If (bo <> 0 And bp <> 0) And TSI < frmGearTrax_TABINDEX.GearToothViewer Then
            cI(TSI) = cI(TSI) * sngNewRat1
            sngZeroX(TSI) = sngZeroX(TSI) * sngNewRatx
            sngZeroY(TSI) = sngZeroY(TSI) * sngNewRaty

            picScreen.Refresh()

         End If

         ' The new size is stored only for the tabs that were scaled, so the next resize measures
         ' against this size.
         If TSI < frmGearTrax_TABINDEX.GearToothViewer Then
            'Set the form variables to this value, then perform a comparison
            bo = Me.picScreen.Width
            bp = Me.picScreen.Height
         End If
      End If
   End Sub


   ''' <summary>
   ''' Tracks the pointer over picScreen2 and sets edge flags for a band 8 pixels wide. It then
   ''' moves or resizes the form according to ResizeBy and the edge and drag values set outside this
   ''' handler.
   ''' </summary>
   Private Sub picScreen2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles picScreen2.MouseMove
      'Required for mouse, for dragging the graphics
      MSX2 = eventArgs.X
      MSY2 = eventArgs.Y

      OverLeftEdgeGFX = False
      OverRightEdgeGFX = False
      OverTopEdgeGFX = False

      ' The right edge is tested against the form's width, not the picture box's width.
      If eventArgs.X < 8 Then OverLeftEdgeGFX = True
      If eventArgs.X > (Me.Width - 8) Then OverRightEdgeGFX = True
      If eventArgs.Y < 8 Then OverTopEdgeGFX = True

      ' The cursor shape depends on the options setting, while the move and resize step below
      ' depends on the form's checkbox. The two are read independently.
      If Not Default1.objOptions.Tether_Graphics_Form Then
         If OverLeftEdgeGFX = True And OverTopEdgeGFX = True Then
            picScreen2.Cursor = System.Windows.Forms.Cursors.SizeNWSE
         ElseIf OverRightEdgeGFX = True And OverTopEdgeGFX = True Then
            picScreen2.Cursor = System.Windows.Forms.Cursors.SizeNESW
         ElseIf OverLeftEdgeGFX = True Then
            picScreen2.Cursor = System.Windows.Forms.Cursors.SizeWE
         ElseIf OverRightEdgeGFX = True Then
            picScreen2.Cursor = System.Windows.Forms.Cursors.SizeWE
         ElseIf OverTopEdgeGFX = True Then
            picScreen2.Cursor = System.Windows.Forms.Cursors.SizeNS
         Else
            picScreen2.Cursor = System.Windows.Forms.Cursors.Arrow
         End If
      End If

      ' XCNT and YCNT are the cursor position in screen coordinates. The bottom and right edges
      ' stay fixed while the top or left edge follows the cursor.
      If Not DefaultGTX.chkTetherGraphicsForm.Checked Then
         Dim XCNT As Short = System.Windows.Forms.Cursor.Position.X
         Dim YCNT As Short = System.Windows.Forms.Cursor.Position.Y

         ' Resizes from the south edges are not handled here, so those modes return without a
         ' refresh.
         Select Case ResizeBy
            Case ResizeGTX.SE, ResizeGTX.S, ResizeGTX.SW 'South-East ...
               Exit Sub
            ' With BottomEdge 700 and the cursor at Y 200, the height becomes 500 and the top 200,
            ' so the bottom stays put. The resize is skipped when the height would not exceed the
            ' minimum.
            Case ResizeGTX.N 'Top
               If Me.MinimumSize.Height < (BottomEdge - YCNT) Then
                  Me.Height = CInt(CShort(BottomEdge - YCNT))
                  Me.Top = CInt(YCNT)
                  Exit Sub
               End If
            Case ResizeGTX.NE 'Top-right
               If Me.MinimumSize.Height < (BottomEdge - YCNT) Then
                  Me.Height = CInt(CShort(BottomEdge - YCNT))
                  Me.Top = CInt(YCNT)
               End If
               ' Width grows by the mouse movement since the last event, and sngMouseDownX is then
               ' reset so each event adds only its own step.
               Me.Width = CInt(Me.Width + eventArgs.X - sngMouseDownX)
               sngMouseDownX = eventArgs.X
               sngMouseDownY = eventArgs.Y
               Exit Sub
            Case ResizeGTX.NW 'Top-left
               If Me.MinimumSize.Height < (BottomEdge - YCNT) Then
                  Me.Height = CInt(CShort(BottomEdge - YCNT))
                  Me.Top = CInt(YCNT)
               End If
               ' The width change is skipped when the new width would not exceed the minimum
               ' width.
               If Me.MinimumSize.Width >= (RightEdge - XCNT) Then
                  Exit Sub
               End If
               Me.Width = CInt(CShort(RightEdge - XCNT))
               Me.Left = CInt(XCNT)
               sngMouseDownX = eventArgs.X
               Exit Sub
            Case ResizeGTX.W 'Left
               If Me.MinimumSize.Width >= (RightEdge - XCNT) Then
                  Exit Sub
               End If
               Me.Width = CInt(CShort(RightEdge - XCNT))
               Me.Left = CInt(XCNT)
               sngMouseDownX = eventArgs.X
               Exit Sub
            Case ResizeGTX.E 'Right
               Me.Width = CInt(Me.Width + eventArgs.X - sngMouseDownX)
               sngMouseDownX = eventArgs.X
               Exit Sub
            Case ResizeGTX.Drag 'Drag
               ' The form keeps the offset it had when the drag began. A form at 100 when the
               ' mouse was at 150, with the mouse now at 170, moves to 120.
               Me.Left = KCTools.FormX + System.Windows.Forms.Control.MousePosition.X - KCTools.DragX
               Me.Top = KCTools.FormY + System.Windows.Forms.Control.MousePosition.Y - KCTools.DragY
         End Select
      End If

      ' Only paths that did not exit above get here: a drag, a top resize blocked by the minimum
      ' height, or no resize mode. These store the position and repaint.
      MSX2 = eventArgs.X
      MSY2 = eventArgs.Y

      picScreen2.Refresh()


   End Sub


   Private Sub picScreen2_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles picScreen2.Paint

   End Sub

End Class
