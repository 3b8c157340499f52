' Handles the view toolbar, mouse release and mouse wheel on the picScreen drawing surface, two
' template-file pickers, and DXF export for the gear on the active tab. ToolBarAction writes
' per-tab view arrays (sngEW, sngNS) or flips a set of mutually exclusive interaction modes kept
' in CheckState fields. picScreen_MouseUp reads those same mode fields to pick the cursor and to
' finish a zoom-area drag, and picScreen_MouseWheel rescales around the pointer. All three index
' the shared arrays by tab and end by refreshing picScreen so the new values are drawn.
' subCreateDXF picks the gear object for the selected tab, dispatches on its runtime type to a DXF
' writer, and holds blnCreatingModel True meanwhile.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Public Class frmGearTrax
    Inherits System.Windows.Forms.Form

#Region "ToolStrip routines"
    ''' <summary>
    ''' Only ToolBarAction writes these two toggle states. Each one is cleared when the other is
    ''' set, so at most one of them is Checked at a time.
    ''' </summary>
    Dim tlsNormalToCutterChecked As System.Windows.Forms.CheckState
    Dim tlsTransverseViewChecked As System.Windows.Forms.CheckState

    ''' <summary>
    ''' Applies one toolbar button to the view of the active tab, then redraws picScreen once after
    ''' the Select, whichever case ran. Mode buttons (Zoom_Area, Zoom_In_Out, Rotate_the_View, Pan,
    ''' Drive) are toggles: pressing one clears the others and flips its own flag. While a mode is
    ''' on, the cursor shows it; otherwise the cursor is Arrow when the assembly has no positions
    ''' and Cross when it has any.
    ''' </summary>
    Private Sub ToolBarAction(iI As ToolBarButtonsKC)
        ' Static so it keeps its value between calls. It keeps the step and play cases from
        ' re-entering while a playback loop runs, because DoEvents inside the loop can dispatch
        ' another button click into this same method.
        Static blnFunctionInProgress As Boolean
        Dim ivarButtons As ToolBarButtonsKC = iI
        Dim intTabNumber As Short = tabGearTraxSelectedIndex
        ' When the selected index is 9, the previously selected tab's index is used instead, so
        ' every array access below goes to that tab.
        If intTabNumber = 9 Then intTabNumber = tabGearTraxLastSelectedIndex
        Select Case ivarButtons
            ' Fixed presets clear both view toggles and write the tab's sngEW/sngNS pair: Front
            ' 0/0, Back 180/0, Right 270/0, Left 90/0, Top 0/270.
            Case ToolBarButtonsKC.Front
                tlsNormalToCutterChecked = System.Windows.Forms.CheckState.Unchecked
                tlsTransverseViewChecked = System.Windows.Forms.CheckState.Unchecked
                sngEW(intTabNumber) = 0
                sngNS(intTabNumber) = 0
            Case ToolBarButtonsKC.Back
                tlsNormalToCutterChecked = System.Windows.Forms.CheckState.Unchecked
                tlsTransverseViewChecked = System.Windows.Forms.CheckState.Unchecked
                sngEW(intTabNumber) = 180
                sngNS(intTabNumber) = 0
            Case ToolBarButtonsKC.Right
                tlsNormalToCutterChecked = System.Windows.Forms.CheckState.Unchecked
                tlsTransverseViewChecked = System.Windows.Forms.CheckState.Unchecked
                sngEW(intTabNumber) = 270
                sngNS(intTabNumber) = 0
            Case ToolBarButtonsKC.Left
                tlsNormalToCutterChecked = System.Windows.Forms.CheckState.Unchecked
                tlsTransverseViewChecked = System.Windows.Forms.CheckState.Unchecked
                sngEW(intTabNumber) = 90
                sngNS(intTabNumber) = 0
            Case ToolBarButtonsKC.Top
                tlsNormalToCutterChecked = System.Windows.Forms.CheckState.Unchecked
                tlsTransverseViewChecked = System.Windows.Forms.CheckState.Unchecked
                sngEW(intTabNumber) = 0
                sngNS(intTabNumber) = 270
            ' Isometric clears the same toggles but leaves the tab's values to IsometricCI.
            Case ToolBarButtonsKC.Isometric
                tlsNormalToCutterChecked = System.Windows.Forms.CheckState.Unchecked
                tlsTransverseViewChecked = System.Windows.Forms.CheckState.Unchecked
                IsometricCI()
            ' The first press clears the other modes and calls NormalToCutter. A second press only
            ' clears the flag and leaves the view where NormalToCutter put it.
            Case ToolBarButtonsKC.Zoom_Normal_to_Cutter
                tlsZoomAreaCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsZoomInOutCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsRotateTheViewCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsPanCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsDriveCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsTransverseViewChecked = System.Windows.Forms.CheckState.Unchecked
                If tlsNormalToCutterChecked = System.Windows.Forms.CheckState.Unchecked Then
                    tlsNormalToCutterChecked = System.Windows.Forms.CheckState.Checked
                    NormalToCutter()
                Else
                    tlsNormalToCutterChecked = System.Windows.Forms.CheckState.Unchecked
                End If
            ' Same toggle pattern as normal-to-cutter, but it calls NormalToTransverseView and
            ' clears the normal-to-cutter flag instead.
            Case ToolBarButtonsKC.Zoom_to_Transverse_View
                tlsZoomAreaCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsZoomInOutCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsRotateTheViewCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsPanCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsDriveCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsNormalToCutterChecked = System.Windows.Forms.CheckState.Unchecked
                If tlsTransverseViewChecked = System.Windows.Forms.CheckState.Unchecked Then
                    tlsTransverseViewChecked = System.Windows.Forms.CheckState.Checked
                    NormalToTransverseView()
                Else
                    tlsTransverseViewChecked = System.Windows.Forms.CheckState.Unchecked
                End If
            ' Clears every toggle and mode, then runs subZoomToFit. The cursor is reset here
            ' because no mode remains active.
            Case ToolBarButtonsKC.Zoom_to_Fit
                tlsNormalToCutterChecked = System.Windows.Forms.CheckState.Unchecked
                tlsTransverseViewChecked = System.Windows.Forms.CheckState.Unchecked
                tlsZoomAreaCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsZoomInOutCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsRotateTheViewCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsPanCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsDriveCheckState = System.Windows.Forms.CheckState.Unchecked
                subZoomToFit()
                If Not picScreen Is Nothing Then picScreen.Refresh()
                If Default1.objAssemblyGearTeq.colAssyPositions.Count = 0 Then
                    picScreen.Cursor = System.Windows.Forms.Cursors.Arrow
                Else
                    picScreen.Cursor = System.Windows.Forms.Cursors.Cross
                End If
            Case ToolBarButtonsKC.Zoom_Area
                tlsNormalToCutterChecked = System.Windows.Forms.CheckState.Unchecked
                tlsTransverseViewChecked = System.Windows.Forms.CheckState.Unchecked
                tlsZoomInOutCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsRotateTheViewCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsPanCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsDriveCheckState = System.Windows.Forms.CheckState.Unchecked
                ' Example: Unchecked becomes Checked and the cursor turns to Hand. A second press
                ' flips it back, and the cursor falls back to Arrow or Cross depending on the
                ' assembly's position count.
                If tlsZoomAreaCheckState = System.Windows.Forms.CheckState.Unchecked Then
                    tlsZoomAreaCheckState = System.Windows.Forms.CheckState.Checked
                Else
                    tlsZoomAreaCheckState = System.Windows.Forms.CheckState.Unchecked
                End If
                If tlsZoomAreaCheckState = System.Windows.Forms.CheckState.Checked Then
                    picScreen.Cursor = System.Windows.Forms.Cursors.Hand
                Else
                    If Default1.objAssemblyGearTeq.colAssyPositions.Count = 0 Then
                        picScreen.Cursor = System.Windows.Forms.Cursors.Arrow
                    Else
                        picScreen.Cursor = System.Windows.Forms.Cursors.Cross
                    End If
                End If
            Case ToolBarButtonsKC.Zoom_In_Out
                tlsNormalToCutterChecked = System.Windows.Forms.CheckState.Unchecked
                tlsTransverseViewChecked = System.Windows.Forms.CheckState.Unchecked
                tlsZoomAreaCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsRotateTheViewCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsPanCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsDriveCheckState = System.Windows.Forms.CheckState.Unchecked
                If tlsZoomInOutCheckState = System.Windows.Forms.CheckState.Unchecked Then
                    tlsZoomInOutCheckState = System.Windows.Forms.CheckState.Checked
                Else
                    tlsZoomInOutCheckState = System.Windows.Forms.CheckState.Unchecked
                End If
                If tlsZoomInOutCheckState = System.Windows.Forms.CheckState.Checked Then
                    picScreen.Cursor = System.Windows.Forms.Cursors.SizeNS
                Else
                    If Default1.objAssemblyGearTeq.colAssyPositions.Count = 0 Then
                        picScreen.Cursor = System.Windows.Forms.Cursors.Arrow
                    Else
                        picScreen.Cursor = System.Windows.Forms.Cursors.Cross
                    End If
                End If
            Case ToolBarButtonsKC.Rotate_the_View
                tlsNormalToCutterChecked = System.Windows.Forms.CheckState.Unchecked
                tlsTransverseViewChecked = System.Windows.Forms.CheckState.Unchecked
                tlsZoomAreaCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsZoomInOutCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsPanCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsDriveCheckState = System.Windows.Forms.CheckState.Unchecked
                If tlsRotateTheViewCheckState = System.Windows.Forms.CheckState.Unchecked Then
                    tlsRotateTheViewCheckState = System.Windows.Forms.CheckState.Checked
                Else
                    tlsRotateTheViewCheckState = System.Windows.Forms.CheckState.Unchecked
                End If
                If tlsRotateTheViewCheckState = System.Windows.Forms.CheckState.Checked Then
                    picScreen.Cursor = System.Windows.Forms.Cursors.SizeNWSE
                Else
                    If Default1.objAssemblyGearTeq.colAssyPositions.Count = 0 Then
                        picScreen.Cursor = System.Windows.Forms.Cursors.Arrow
                    Else
                        picScreen.Cursor = System.Windows.Forms.Cursors.Cross
                    End If
                End If
            Case ToolBarButtonsKC.Pan
                tlsNormalToCutterChecked = System.Windows.Forms.CheckState.Unchecked
                tlsTransverseViewChecked = System.Windows.Forms.CheckState.Unchecked
                tlsZoomAreaCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsZoomInOutCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsRotateTheViewCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsDriveCheckState = System.Windows.Forms.CheckState.Unchecked
                If tlsPanCheckState = System.Windows.Forms.CheckState.Unchecked Then
                    tlsPanCheckState = System.Windows.Forms.CheckState.Checked
                Else
                    tlsPanCheckState = System.Windows.Forms.CheckState.Unchecked
                End If
                If tlsPanCheckState = System.Windows.Forms.CheckState.Checked Then
                    picScreen.Cursor = System.Windows.Forms.Cursors.SizeAll
                Else
                    If Default1.objAssemblyGearTeq.colAssyPositions.Count = 0 Then
                        picScreen.Cursor = System.Windows.Forms.Cursors.Arrow
                    Else
                        picScreen.Cursor = System.Windows.Forms.Cursors.Cross
                    End If
                End If
            ' Drive leaves the normal-to-cutter and transverse flags as they are, and shares the
            ' SizeNWSE cursor with Rotate_the_View. picScreen_MouseUp restores that same cursor
            ' from this flag.
            Case ToolBarButtonsKC.Drive
                tlsZoomAreaCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsZoomInOutCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsRotateTheViewCheckState = System.Windows.Forms.CheckState.Unchecked
                tlsPanCheckState = System.Windows.Forms.CheckState.Unchecked
                If tlsDriveCheckState = System.Windows.Forms.CheckState.Unchecked Then
                    tlsDriveCheckState = System.Windows.Forms.CheckState.Checked
                Else
                    tlsDriveCheckState = System.Windows.Forms.CheckState.Unchecked
                End If
                If tlsDriveCheckState = System.Windows.Forms.CheckState.Checked Then
                    picScreen.Cursor = System.Windows.Forms.Cursors.SizeNWSE
                Else
                    If Default1.objAssemblyGearTeq.colAssyPositions.Count = 0 Then
                        picScreen.Cursor = System.Windows.Forms.Cursors.Arrow
                    Else
                        picScreen.Cursor = System.Windows.Forms.Cursors.Cross
                    End If
                End If
            ' Sets the mate angle on objAPSpurGear2 to 90 or 0. The refresh at the end of the
            ' method draws the result.
            Case ToolBarButtonsKC.Vertical_Orientation
                objAPSpurGear2.sngMateAngle = 90
            Case ToolBarButtonsKC.Horizontal_Orientation
                objAPSpurGear2.sngMateAngle = 0
            ' Only raises blnStop. The play loops test it on each pass, exit, and then reset it to
            ' False.
            Case ToolBarButtonsKC.Pause
                blnStop = True
            ' Each step calls VCRIndex once. Step_Back passes the reverse-direction menu check as
            ' it is and Step_Forward passes its negation, so checking that menu item swaps which
            ' button moves which way.
            Case ToolBarButtonsKC.Step_Back
                If blnFunctionInProgress = False Then
                    blnFunctionInProgress = True
                    Call VCRIndex(My.Forms.Form1.mnuToolsReverseAnimationDirection.Checked)
                    blnFunctionInProgress = False
                End If
            Case ToolBarButtonsKC.Play_Reverse
                If blnFunctionInProgress = False Then
                    blnFunctionInProgress = True
                    ' Runs at most 361 passes (0 to 360 inclusive). DoEvents lets the window
                    ' repaint and lets a Pause click set blnStop. Because blnStop is only cleared
                    ' after a loop, a Pause pressed while nothing plays stays set and ends the
                    ' next playback on its first pass.
                    For sngPosition As Single = 0 To 360
                        If blnStop Then Exit For
                        Call VCRIndex(My.Forms.Form1.mnuToolsReverseAnimationDirection.Checked)
                        System.Windows.Forms.Application.DoEvents()
                    Next
                    blnStop = False
                    blnFunctionInProgress = False
                End If
            Case ToolBarButtonsKC.Play_Foward
                If blnFunctionInProgress = False Then
                    blnFunctionInProgress = True
                    ' Same as reverse play, but with up to 3601 passes and the negated direction
                    ' flag.
                    For sngPosition As Single = 0 To 3600
                        If blnStop Then Exit For
                        Call VCRIndex(Not My.Forms.Form1.mnuToolsReverseAnimationDirection.Checked)
                        System.Windows.Forms.Application.DoEvents()
                    Next
                    blnStop = False
                    blnFunctionInProgress = False
                End If
            Case ToolBarButtonsKC.Step_Forward
                If blnFunctionInProgress = False Then
                    blnFunctionInProgress = True
                    Call VCRIndex(Not My.Forms.Form1.mnuToolsReverseAnimationDirection.Checked)
                    blnFunctionInProgress = False
                End If
        End Select
        ' The Nothing test lets this run even before picScreen exists.
        If picScreen IsNot Nothing Then picScreen.Refresh()
    End Sub
#End Region
    ''' <summary>
    ''' Set True just before subCreateDXF dispatches to a writer and back to False after it.
    ''' </summary>
    Public blnCreatingModel As Boolean
#Region "Zoom Routines"
    ''' <summary>
    ''' Snapshot of a tab's view values taken on mouse-up. The zoom-area math divides by lastCI to
    ''' rescale the origin.
    ''' </summary>
    Dim lastCI As Single
    ''' <summary>
    ''' Public flag raised by Pause and polled by the play loops in ToolBarAction.
    ''' </summary>
    Public blnStop As Boolean
    Dim sngLastX As Single
    Dim sngLastY As Single
    Dim sngLastNS As Single
    Dim sngLastEW As Single

    ''' <summary>
    ''' Ends any drag. It clears the resize, smoothing and zoom-box flags, restores the cursor from
    ''' whichever mode is checked, and for a zoom-area drag recomputes the tab's cI and origin from
    ''' the dragged rectangle. All three mouse-button flags are cleared at the end, except on the
    ''' short-drag exit, which clears only the left flag and skips the refresh.
    ''' </summary>
    Private Sub picScreen_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picScreen.MouseUp
        Dim intTabNumber As Short = tabGearTraxSelectedIndex 'get the tab that is active
        If intTabNumber = 9 Then intTabNumber = tabGearTraxLastSelectedIndex
        Dim sngDX As Single
        Dim sngDY As Single
        Dim sngCX As Single
        Dim sngCY As Single
        Dim sngD As Single
        Dim sngLD As Single
        ResizeBy = ResizeGTX.Nope
        blnMouseDownSmoothing = False
        blnZoomBox = False
        ' Select Case on the constant Checked matches the first mode field that equals it, in the
        ' listed order. If none is Checked, the cursor depends on whether the assembly has any
        ' positions.
        Select Case System.Windows.Forms.CheckState.Checked
            Case Me.tlsZoomInOutCheckState : picScreen.Cursor = System.Windows.Forms.Cursors.SizeNS
            Case Me.tlsZoomAreaCheckState : picScreen.Cursor = System.Windows.Forms.Cursors.Hand
            Case Me.tlsRotateTheViewCheckState : picScreen.Cursor = System.Windows.Forms.Cursors.SizeNWSE
            Case Me.tlsDriveCheckState : picScreen.Cursor = System.Windows.Forms.Cursors.SizeNWSE
            Case Me.tlsPanCheckState : picScreen.Cursor = System.Windows.Forms.Cursors.SizeAll
            Case Else
                If Default1.objAssemblyGearTeq.colAssyPositions.Count = 0 Then
                    picScreen.Cursor = System.Windows.Forms.Cursors.Arrow
                Else
                    picScreen.Cursor = System.Windows.Forms.Cursors.Cross
                End If
        End Select
        ' After a left-button zoom, rotate or pan drag, the tab's origin, sngNS/sngEW and cI are
        ' copied into the sngLast fields and lastCI.
        If (blnLMouseDown = True) And ((tlsZoomInOutCheckState = System.Windows.Forms.CheckState.Checked Or tlsRotateTheViewCheckState = System.Windows.Forms.CheckState.Checked Or tlsPanCheckState = System.Windows.Forms.CheckState.Checked)) Then
            sngLastX = sngZeroX(intTabNumber)
            sngLastY = sngZeroY(intTabNumber)
            sngLastNS = sngNS(intTabNumber)
            sngLastEW = sngEW(intTabNumber)
            lastCI = cI(intTabNumber)
        End If
        blnRMouseDown = False
        If (blnLMouseDown = True) And (tlsZoomAreaCheckState = System.Windows.Forms.CheckState.Checked) Then
            sngDX = Abs(sngMouseDownX - (e.X))
            sngDY = Abs(sngMouseDownY - (e.Y))
            ' A drag whose |dx|+|dy| is under 20 pixels counts as a click, so nothing is zoomed.
            If ((sngDX + sngDY) < 20) Then blnLMouseDown = False : Exit Sub
            ' Midpoint of the rectangle. For example, pressing at (100,50) and releasing at
            ' (300,150) gives a center of (200,100).
            sngCX = Abs(sngMouseDownX + (e.X)) / 2 'MOUSE CENTER POSITION IN X
            sngCY = Abs(sngMouseDownY + (e.Y)) / 2 'MOUSE CENTER POSITION IN Y
            ' sngD is the rectangle's diagonal and sngLD the picture box's diagonal, and their
            ' ratio scales cI. Continuing the example, dx=200 and dy=100 give sngD≈223.6. On an
            ' 800x600 box sngLD=1000, so cI is multiplied by about 4.47.
            sngD = Sqrt(sngDX ^ 2 + sngDY ^ 2) '        'CENTER POSITION ON PICBOX
            sngLD = Sqrt((picScreen.Width) ^ 2 + (picScreen.Height) ^ 2)
            'RESTORE LAST VALUES IN CASE PRIOR TASK WAS CANCELLED
            sngLastX = sngZeroX(intTabNumber)
            sngLastY = sngZeroY(intTabNumber)
            sngLastNS = sngNS(intTabNumber)
            sngLastEW = sngEW(intTabNumber)
            lastCI = cI(intTabNumber)
            'SET ENLARGEMENT FACTOR
            cI(intTabNumber) = cI(intTabNumber) * (sngLD / sngD)
            ' The product is clamped to the range 0.002 to 500.
            If cI(intTabNumber) < 0.002 Then cI(intTabNumber) = 0.002
            If cI(intTabNumber) > 500 Then cI(intTabNumber) = 500
            ' sngDX and sngDY are reused here as the box size divided by the ratio, which is the
            ' rectangle fitted to the box's aspect. In the example that is 800/4.47≈178.9 by
            ' 600/4.47≈134.2.
            sngDX = (picScreen.Width / (sngLD / sngD))
            sngDY = (picScreen.Height / (sngLD / sngD))
            Dim sngDCX As Single
            sngDCX = (picScreen.Width) / 2 - sngCX + sngDX / 2
            Dim sngDCY As Single
            sngDCY = (picScreen.Height) / 2 - sngCY + sngDY / 2
            ' Shifts the origin by the rectangle center minus half that fitted size. It then
            ' multiplies by the new cI over the lastCI saved just above, so the origin scales by
            ' the same clamped factor as cI.
            sngZeroX(intTabNumber) = ((sngZeroX(intTabNumber) - sngCX) + sngDX / 2) * cI(intTabNumber) / lastCI
            sngZeroY(intTabNumber) = ((sngZeroY(intTabNumber) - sngCY) + sngDY / 2) * cI(intTabNumber) / lastCI
        End If
        If Not picScreen Is Nothing Then picScreen.Refresh()
        blnMMouseDown = False
        blnRMouseDown = False
        blnLMouseDown = False
    End Sub
    ''' <summary>
    ''' Also bound to the form's own wheel event. It computes a new cI by dividing by 1.2 for a
    ''' forward wheel or multiplying for a backward one, then moves the origin so the point under
    ''' the pointer keeps its place. Nothing changes unless the pointer lies strictly inside
    ''' picScreen.
    ''' </summary>
    Private Sub picScreen_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picScreen.MouseWheel, Me.MouseWheel
        Dim intTabNumber As Short = tabGearTraxSelectedIndex
        Dim sngMouseWheelSpeed As Single = 1.2
        Dim sngSign As Single
        If intTabNumber = 9 Then intTabNumber = tabGearTraxLastSelectedIndex
        ' Reversed direction uses 1/1.2≈0.833, which swaps which wheel direction grows cI.
        If Default1.objOptions.Mouse_Wheel_Direction = Options.MouseWheelDirection.Reversed Then sngMouseWheelSpeed = 1 / (sngMouseWheelSpeed)
        'Zoom in
        If e.Delta > 0 Then
            ' Example: with cI at 2, a positive delta gives 2/1.2≈1.667 and a negative delta gives
            ' 2.4.
            sngSign = cI(intTabNumber) / (sngMouseWheelSpeed)                                           ' new zoom multiplier
        Else
            sngSign = cI(intTabNumber) * (sngMouseWheelSpeed)
        End If
        Dim xcoord As Integer
        Dim ycoord As Integer
        ' Reads the cursor position directly and converts it to picScreen client coordinates. This
        ' gives the same point whether the picture box or the form raised the event, since e.X
        ' would be relative to the sender.
        Dim MousePoint As Point = MousePosition ' Gets the screen coords of the mouse cursor
        xcoord = picScreen.PointToClient(MousePoint).X   'The coordinates of the mouse in relation to picScreen.
        ycoord = picScreen.PointToClient(MousePoint).Y
        ' The strict greater-than-zero tests also keep xcoord and ycoord nonzero for the divisions
        ' below.
        If xcoord > 0 And xcoord < picScreen.Width And ycoord > 0 And ycoord < picScreen.Height Then   ' if xcoord AND ycoord are on picscreen
            ' Width divided by (Width/xcoord) is xcoord again, so each origin update reduces to m
            ' - (m - zero)·(new/old), where m is the pointer coordinate. Example: m=400, zero=100
            ' and cI going from 2 to 2.4 give 400 - 300·1.2 = 40.
            Dim sngBinx As Single = picScreen.Width / (xcoord)              ' Bin width and height are the inverse multipliers needed to place
            Dim sngBiny As Single = picScreen.Height / (ycoord)             ' the tooth at the mouse. Xcoord and ycoord are not scaled by zoom.
            sngZeroY(intTabNumber) = (picScreen.Height / (sngBiny)) - ((picScreen.Height / (sngBiny) - sngZeroY(intTabNumber)) * (sngSign / cI(intTabNumber)))
            sngZeroX(intTabNumber) = (picScreen.Width / (sngBinx)) - ((picScreen.Width / (sngBinx) - sngZeroX(intTabNumber)) * (sngSign / cI(intTabNumber)))
            ' Assigned only after both origin updates, because they divide by the old cI.
            cI(intTabNumber) = (sngSign)
            picScreen.Refresh()
        End If
    End Sub
#End Region
#Region "Event Routines"

    ''' <summary>
    ''' Picks an assembly template file (.asmdot). The dialog opens in the folder and on the name of
    ''' the stored path, or in a fixed folder when nothing is stored. Options are saved through
    ''' SaveOptionsGTX even when the dialog is cancelled, since only OK replaces the stored path.
    ''' </summary>
    Public Sub btnOptionsCadAssemblyTemplate_Click()
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.ShowReadOnly = False
        OpenFileDialog1.Filter = "SOLIDWORKS Assembly Template *.asmdot|*.asmdot"
        OpenFileDialog1.FilterIndex = 2
        If Default1.objOptions.strTemplateFileAssembly = "" Then
            OpenFileDialog1.InitialDirectory = "C:\ProgramData\SolidWorks\"
            OpenFileDialog1.FileName = ""
        Else
            OpenFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(Default1.objOptions.strTemplateFileAssembly)
            OpenFileDialog1.FileName = System.IO.Path.GetFileName(Default1.objOptions.strTemplateFileAssembly)
        End If
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Default1.objOptions.strTemplateFileAssembly = OpenFileDialog1.FileName
        End If
        SaveOptionsGTX()
    End Sub
    ''' <summary>
    ''' Same flow as the assembly picker, for part templates (.prtdot) stored in
    ''' strTemplateFilePart.
    ''' </summary>
    Public Sub btnOptionsCadPartTemplate_Click()
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.ShowReadOnly = False
        OpenFileDialog1.Filter = "SOLIDWORKS Part Template *.prtdot|*.prtdot"
        OpenFileDialog1.FilterIndex = 2
        If Default1.objOptions.strTemplateFilePart = "" Then
            OpenFileDialog1.InitialDirectory = "C:\ProgramData\SolidWorks\"
            OpenFileDialog1.FileName = ""
        Else
            OpenFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(Default1.objOptions.strTemplateFilePart)
            OpenFileDialog1.FileName = System.IO.Path.GetFileName(Default1.objOptions.strTemplateFilePart)
        End If
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Default1.objOptions.strTemplateFilePart = OpenFileDialog1.FileName
        End If
        SaveOptionsGTX()
    End Sub
#End Region
#Region "Saving"
    ''' <summary>
    ''' Chooses the gear object from the selected tab index, asking pinion or gear for bevel sets,
    ''' then branches on its type to write a DXF. Involute-profile, cycloidal and elliptical types
    ''' go through CreateInvoluteXYFile. The others build CAD features with PartCAD or PartCADGear
    ''' and draw one of the resulting sketches.
    ''' </summary>
    Public Sub subCreateDXF()
        Dim objGear As Object = Nothing
        Dim objtempAP As AssyPosition = Nothing
        Dim BevelChoice As DialogResult
        ' An unlisted tab index, or Cancel on the bevel prompt, leaves before blnCreatingModel is
        ' touched. For the spur, spline, cycloidal and elliptical tabs, objtempAP stays Nothing.
        Select Case DefaultGTX.tabGearTraxSelectedIndex
            Case enumGearTraxType.SPURGEAR : objGear = DefaultGTX.objSpurGear1
            Case enumGearTraxType.BEVELGEAR
                BevelChoice = MessageBox.Show("Click Yes for the Pinion, No for the Gear or Cancel to quit.", "GearTrax", MessageBoxButtons.YesNoCancel)
                If BevelChoice = DialogResult.Yes Then
                    objGear = DefaultGTX.objBevel01
                    objtempAP = DefaultGTX.objAPBevel01
                ElseIf BevelChoice = DialogResult.No Then
                    objGear = DefaultGTX.objBevel02
                    objtempAP = DefaultGTX.objAPBevel02
                Else
                    Exit Sub
                End If
            Case enumGearTraxType.SPROCKET
                objGear = DefaultGTX.objSprocket01
                objtempAP = DefaultGTX.objAPSprocket01
            Case enumGearTraxType.GEARBELT
                objGear = DefaultGTX.objGearBelt01
                objtempAP = DefaultGTX.objAPGearBelt01
            Case enumGearTraxType.BELTPULLEY
                objGear = DefaultGTX.objPulley01
                objtempAP = DefaultGTX.objAPPulley01
            Case enumGearTraxType.WORM
                objGear = DefaultGTX.objWorm01
                objtempAP = DefaultGTX.objAPWorm01
            Case enumGearTraxType.INVOLUTE_SPLINE : objGear = DefaultGTX.objSplineINT
            Case enumGearTraxType.CYCLOIDAL
                objGear = DefaultGTX.objCycloidalSet
            Case enumGearTraxType.ELLIPTICAL
                objGear = DefaultGTX.objEllipticalGear
            Case Else
                Exit Sub
        End Select
        blnCreatingModel = True
        If TypeOf objGear Is Spur Then
            CreateInvoluteXYFile(FileType.DXF)
        ElseIf TypeOf objGear Is SplineExternal Then
            CreateInvoluteXYFile(FileType.DXF)
        ElseIf TypeOf objGear Is SplineInternal Then
            CreateInvoluteXYFile(FileType.DXF)
        ElseIf TypeOf objGear Is Bevel Then
            Dim BevelTeq As Bevel = objGear
            Dim BevelPart = BevelTeq.PartCAD(objtempAP, False)
            DrawSketchDXF(BevelTeq.PartCAD(objtempAP, False).SketchRevolveBase.SketchCI)
        ElseIf TypeOf objGear Is Sprocket Then
            Dim SprKtTeq As Sprocket = objGear
            ' Yes draws the revolve base sketch, and No draws the tooth-cut sketch together with
            ' the tooth count. Cancel writes nothing, but blnCreatingModel is still reset below.
            Dim result As DialogResult = MessageBox.Show("Click Yes to create the revolve sketch, click No to create the tooth cut sketch.", "GearTrax", MessageBoxButtons.YesNoCancel)
            If result = DialogResult.Yes Then
                DrawSketchDXF(SprKtTeq.PartCAD(objtempAP, True).SketchRevolveBase.SketchCI)
            ElseIf result = DialogResult.No Then
                DrawTeethDXF(SprKtTeq.PartCAD(objtempAP, True).SketchExtrudeTooth.SketchCI, objGear.intnumberofteeth)
            End If
        ElseIf TypeOf objGear Is GearBelt Then
            Dim GearBeltTeq As GearBelt = objGear
            ' Same three-way prompt as for sprockets, applied to the gear belt's revolve and
            ' tooth-cut sketches.
            Dim result As DialogResult = MessageBox.Show("Click Yes to create the revolve sketch, click No to create the tooth cut sketch.", "GearTrax", MessageBoxButtons.YesNoCancel)
            If result = DialogResult.Yes Then
                Dim GearBeltPart = GearBeltTeq.PartCAD(objtempAP, True)
                DrawSketchDXF(GearBeltTeq.PartCAD(objtempAP, True).SketchRevolveBase.SketchCI)
            ElseIf result = DialogResult.No Then
                Dim GearBeltPart = GearBeltTeq.PartCAD(objtempAP, True)
                DrawTeethDXF(GearBeltTeq.PartCAD(objtempAP, True).SketchExtrudeTooth.SketchCI, objGear.intnumberofteeth)
            End If
        ElseIf TypeOf objGear Is WormGearSet Then
            Dim WormSetTeq As WormGearSet = objGear
            Dim WormPart = WormSetTeq.PartCADGear(objtempAP)
            DrawSketchDXF(WormSetTeq.PartCADGear(objtempAP).SketchRevolveBase.SketchCI)
        ElseIf TypeOf objActiveComponent Is BeltPulley Then
            Dim Result3 As BeltPulley = objGear
            Dim Result4 As PartFeaturesALL = Result3.PartCAD(objtempAP, False)
            DrawSketchDXF(Result3.PartCAD(objtempAP, False).SketchRevolveBase.SketchCI)
        ElseIf TypeOf objActiveComponent Is Elliptical Then
            CreateInvoluteXYFile(FileType.DXF)
        ElseIf TypeOf objActiveComponent Is CycloidalSet Then
            CreateInvoluteXYFile(FileType.DXF)
        End If
        blnCreatingModel = False
    End Sub

#End Region
End Class
