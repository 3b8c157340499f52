' Handles the mouse and window events of a borderless graphics form, whose transparent overlay
' picture box picScreen2 sits above picScreen and receives the clicks. MouseDown records which
' button is held. For the left button it also picks a ResizeGTX mode from the edge flags, or a
' drag mode in the top 25 pixels, and stores the drag origin and form position in KCTools. MouseUp
' clears that state, then hit-tests the release point against myToolBars and, on an untethered
' form, against the maximize and minimize buttons. When objOptions.Tether_Graphics_Form is set,
' clicks drop TopMost from Form1 and this form, and the window buttons and double-click stretching
' do nothing.
Partial Public Class frmGearTrax
    Inherits System.Windows.Forms.Form

#Region "Variables"

#Region "Resize"

    ''' <summary>
    ''' Edge flags that MouseDown combines into a ResizeGTX direction and that DoubleClick checks
    ''' for the top edge; no handler here assigns them.
    ''' </summary>
    Private OverRightEdgeGFX As Boolean
    Private OverBottomEdgeGFX As Boolean
    Private OverLeftEdgeGFX As Boolean
    Private OverTopEdgeGFX As Boolean
    ''' <summary>
    ''' Int16 limits these to 32767.
    ''' </summary>
    Private RightEdge As Int16
    Private BottomEdge As Int16
    ''' <summary>
    ''' Current drag or resize mode; MouseDown picks it and MouseUp resets it to Nope.
    ''' </summary>
    Private ResizeBy As ResizeGTX

#End Region

#Region "Mouse Button Down Conditions"

    ''' <summary>
    ''' At most one of these is true at a time: MouseDown clears all three before setting the
    ''' pressed button, and MouseUp clears them all.
    ''' </summary>
    Private blnMMouseDown As Boolean
    Private blnRMouseDown As Boolean
    Private blnLMouseDown As Boolean
    ''' <summary>
    ''' Position of the last press, relative to picScreen2.
    ''' </summary>
    Private sngMouseDownX As Single
    Private sngMouseDownY As Single

#End Region

#End Region

#Region "Methods"

#Region "Picture Box Screen Methods"

#Region "picScreen2 (Transparent Mouse Event Listener)"

#Region "Mouse Events"

    ''' <summary>
    ''' Ends any drag or resize, then treats the release point as a click, so toolbar and window
    ''' buttons fire on release, not on press.
    ''' </summary>
    Private Sub picScreen2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picScreen2.MouseUp

        blnMMouseDown = False
        blnRMouseDown = False
        blnLMouseDown = False
        ResizeBy = ResizeGTX.Nope

#Region "Tool Bar Clicks"

        With myToolBars

            ' Strict comparisons mean a release exactly on the toolbar's left or top border counts
            ' as outside it.
            If e.Location.X > .Left And e.Location.X < .Left + .Width Then
                If e.Location.Y > .Top And e.Location.Y < .Top + .Height Then

                    ' Releases that end a resize are not treated as button clicks.
                    If Not KCTools.Resizing Then

                        Dim btn As Int16

                        ' Converting to Int16 rounds to the nearest value, so subtracting 0.5
                        ' gives a cell index. With Spacing 20, an offset of 45 gives 2.25 - 0.5 =
                        ' 1.75, which rounds to 2 and becomes button 3 after the next line. At
                        ' exact multiples, banker's rounding applies: offset 20 gives 0, and
                        ' offset 40 gives 2.
                        btn = ((e.Location.X - .Left) / .Spacing) - 0.5
                        btn = btn + 1

                        ' Buttons 1-6 and 9 clear the active selection, 7, 8 and 10-14 toggle as
                        ' the active button by their 1-based number, 15 and 16 leave it unchanged,
                        ' and any other number clears it.
                        If btn <= 6 Then
                            .ActiveButton = ToolBarButtonsKC.Nope
                        ElseIf btn = 7 Or btn = 8 Then
                            If .ActiveButton = btn Then
                                .ActiveButton = ToolBarButtonsKC.Nope
                            Else
                                .ActiveButton = btn
                            End If
                        ElseIf btn = 9 Then
                            .ActiveButton = ToolBarButtonsKC.Nope
                        ElseIf btn >= 10 And btn <= 14 Then
                            If .ActiveButton = btn Then
                                .ActiveButton = ToolBarButtonsKC.Nope
                            Else
                                .ActiveButton = btn
                            End If
                        ElseIf btn = 15 Or btn = 16 Then

                        Else
                            If .ActiveButton = btn Then
                                .ActiveButton = ToolBarButtonsKC.Nope
                            Else
                                .ActiveButton = ToolBarButtonsKC.Nope
                            End If
                        End If

                        ' ToolBarAction takes a zero-based index, so button 1 runs action 0.
                        If btn > 0 Then
                            ToolBarAction(btn - 1)
                        End If

                    End If
                End If
            End If
        End With

#End Region

#Region "Window Buttons"

        If objOptions.Tether_Graphics_Form = False Then

#Region "Maximize"

            With btnMaxGraphicsScreen
                If e.Location.X > .Left And e.Location.X < .Left + .Width Then
                    If e.Location.Y > .Top And e.Location.Y < .Top + .Height Then

                        If Not KCTools.Resizing Then

                            ' Each release over the button toggles between maximized and normal.
                            If Me.WindowState = FormWindowState.Maximized Then
                                Me.WindowState = FormWindowState.Normal
                            Else
                                Me.WindowState = FormWindowState.Maximized
                            End If

                        End If
                    End If
                End If
            End With

#End Region

#Region "Minimize"

            With btnMinGraphicsScreen
                If e.Location.X > .Left And e.Location.X < .Left + .Width Then
                    If e.Location.Y > .Top And e.Location.Y < .Top + .Height Then

                        If Not KCTools.Resizing Then

                            Me.WindowState = FormWindowState.Minimized

                        End If
                    End If
                End If
            End With

#End Region

        End If

#End Region

    End Sub
    ''' <summary>
    ''' Resets the overlay cursor to the default each time the pointer enters it.
    ''' </summary>
    Private Sub picScreen2_MouseEnter(sender As Object, e As EventArgs) Handles picScreen2.MouseEnter


        picScreen2.Cursor = Cursors.Default


    End Sub
    ''' <summary>
    ''' Classifies a press as a resize direction, a title-bar drag or nothing, and stores the result
    ''' in ResizeBy.
    ''' </summary>
    Private Sub picScreen2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picScreen2.MouseDown

        blnMMouseDown = False
        blnRMouseDown = False
        blnLMouseDown = False

        sngMouseDownX = e.X
        sngMouseDownY = e.Y

        If e.Button = MouseButtons.Middle Then
            blnMMouseDown = True
        ElseIf e.Button = MouseButtons.Right Then
            blnRMouseDown = True
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            ' Cursor.Position is in screen coordinates, unlike e.X and e.Y, which are relative to
            ' picScreen2.
            RightEdge = System.Windows.Forms.Cursor.Position.X + Me.Width
            BottomEdge = System.Windows.Forms.Cursor.Position.Y + Me.Height
            blnLMouseDown = True
            picScreen.Cursor = Cursors.SizeAll
        End If

        If blnLMouseDown Then

            ' Corners are tested before single edges, so a press with both the top and right flags
            ' set resizes NE rather than N or E.
            If OverTopEdgeGFX And OverRightEdgeGFX Then

                ResizeBy = ResizeGTX.NE
                picScreen.Cursor = Cursors.SizeNESW
                Exit Sub

            ElseIf OverRightEdgeGFX And OverBottomEdgeGFX Then

                ResizeBy = ResizeGTX.SE
                picScreen.Cursor = Cursors.SizeNWSE
                Exit Sub

            ElseIf OverBottomEdgeGFX And OverLeftEdgeGFX Then

                ResizeBy = ResizeGTX.SW
                picScreen.Cursor = Cursors.SizeNESW
                Exit Sub

            ElseIf OverLeftEdgeGFX And OverTopEdgeGFX Then

                ResizeBy = ResizeGTX.NW
                picScreen.Cursor = Cursors.SizeNWSE
                Exit Sub

            ElseIf OverTopEdgeGFX Then

                ResizeBy = ResizeGTX.N
                picScreen.Cursor = Cursors.SizeNS
                Exit Sub

            ElseIf OverRightEdgeGFX Then

                ResizeBy = ResizeGTX.E
                picScreen.Cursor = Cursors.SizeWE
                Exit Sub

            ElseIf OverBottomEdgeGFX Then

                ResizeBy = ResizeGTX.S
                picScreen.Cursor = Cursors.SizeNS
                Exit Sub

            ElseIf OverLeftEdgeGFX Then

                ResizeBy = ResizeGTX.W
                picScreen.Cursor = Cursors.SizeWE
                Exit Sub

            Else

                ' A left press away from every edge and within 25 pixels of the top of picScreen2
                ' starts a window drag; a lower press does nothing.
                If e.Y < 25 Then

                    ResizeBy = ResizeGTX.Drag
                    picScreen.Cursor = Cursors.Arrow

                Else

                    ResizeBy = ResizeGTX.Nope
                    picScreen.Cursor = Cursors.Arrow

                End If

            End If

        Else

            ResizeBy = ResizeGTX.Nope
            picScreen.Cursor = Cursors.Arrow

        End If

        ' Only drag, no-op and non-left presses reach here, because every edge or corner branch
        ' exits early. Edge and corner presses therefore leave DragX, DragY, FormX, FormY, MSX2
        ' and MSY2 at their earlier values. Here they record the screen cursor position and the
        ' form's top-left at press time.
        KCTools.DragX = Windows.Forms.Control.MousePosition.X
        KCTools.DragY = Windows.Forms.Control.MousePosition.Y
        MSX2 = KCTools.DragX
        MSY2 = KCTools.DragY
        KCTools.FormX = Me.Left
        KCTools.FormY = Me.Top

    End Sub
    Private Sub picScreen2_MouseLeave(sender As Object, e As EventArgs) Handles picScreen2.MouseLeave

    End Sub
#End Region

#Region "Timers"

#Region "Public Class Functions"

    Private Sub frmGearTrax_Move(sender As Object, e As EventArgs) Handles Me.Move

        If objOptions.Tether_Graphics_Form Then

            Dim LeftEdge As Int16 = Me.Top

        End If

    End Sub


#End Region

#End Region

#End Region

#Region "picScreen (Main Picture Box)"

#Region "Mouse Events"

    Private Sub picScreen_MouseEnter(sender As Object, e As EventArgs) Handles picScreen.MouseEnter

    End Sub
    Private Sub picScreen_MouseLeave(sender As Object, e As EventArgs) Handles picScreen.MouseLeave

    End Sub

#End Region

#Region "Form Location"

    ''' <summary>
    ''' When the form is tethered, a click drops TopMost from both Form1 and this form, so other
    ''' windows can come in front.
    ''' </summary>
    Private Sub frmGearTrax_Click(sender As Object, e As EventArgs) Handles Me.Click

        If objOptions.Tether_Graphics_Form Then

            Form1.TopMost = False
            Me.TopMost = False
        End If

    End Sub
    Private Sub frmGearTrax_MinimumSizeChanged(sender As Object, e As EventArgs) Handles Me.MinimumSizeChanged

        If objOptions.Tether_Graphics_Form Then
            Exit Sub
        End If

    End Sub

#End Region

#Region "Picture Box Screen 2 (Transparent Mouse Method Handler)"

    ''' <summary>
    ''' Applies the same TopMost release as the form click, for clicks on the overlay, which covers
    ''' the form.
    ''' </summary>
    Private Sub picScreen2_Click(sender As Object, e As EventArgs) Handles picScreen2.Click

        If objOptions.Tether_Graphics_Form Then

            Form1.TopMost = False
            Me.TopMost = False

        End If

    End Sub
    ''' <summary>
    ''' Double-clicking the top edge of an untethered form toggles between a full
    ''' primary-screen-height window at Top 0 and its saved height and top.
    ''' </summary>
    Private Sub picScreen2_DoubleClick(sender As Object, e As EventArgs) Handles picScreen2.DoubleClick

        If Not objOptions.Tether_Graphics_Form Then

            If (OverTopEdgeGFX) Then

                ' Static keeps these values between double-clicks; both start at 0.
                Static SavedHeight As Int16
                Static SavedTop As Int16

                ' The toggle restores the window only when the height exactly equals the primary
                ' screen height and a height has been saved. On the first double-click the saved
                ' values are still 0, so a window already at full height is saved and stretched.
                If Me.Height = Screen.PrimaryScreen.Bounds.Height AndAlso SavedHeight > 0 Then
                    Me.Height = SavedHeight
                    Me.Top = SavedTop
                Else
                    SavedHeight = Me.Height
                    SavedTop = Me.Top
                    Me.Top = 0
                    Me.Height = Screen.PrimaryScreen.Bounds.Height
                End If

            End If

        End If

    End Sub

#End Region

#End Region

#End Region

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGearTrax))
        Me.ImageListTabgs = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListTab = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.picScreen = New System.Windows.Forms.PictureBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.picScreen2 = New System.Windows.Forms.PictureBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        CType(Me.picScreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picScreen2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageListTabgs
        '
        Me.ImageListTabgs.ImageStream = CType(resources.GetObject("ImageListTabgs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListTabgs.TransparentColor = System.Drawing.Color.White
        Me.ImageListTabgs.Images.SetKeyName(0, "Spur04gs.bmp")
        Me.ImageListTabgs.Images.SetKeyName(1, "Bevel04gs.bmp")
        Me.ImageListTabgs.Images.SetKeyName(2, "Sprocket04gs.bmp")
        Me.ImageListTabgs.Images.SetKeyName(3, "GearBelt04gs.bmp")
        Me.ImageListTabgs.Images.SetKeyName(4, "V Belt04gs.bmp")
        Me.ImageListTabgs.Images.SetKeyName(5, "WormSet04gs.bmp")
        Me.ImageListTabgs.Images.SetKeyName(6, "SplineInt04gs.bmp")
        '
        'ImageListTab
        '
        Me.ImageListTab.ImageStream = CType(resources.GetObject("ImageListTab.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListTab.TransparentColor = System.Drawing.Color.White
        Me.ImageListTab.Images.SetKeyName(0, "Acme02.bmp")
        Me.ImageListTab.Images.SetKeyName(1, "Bevel04.bmp")
        Me.ImageListTab.Images.SetKeyName(2, "GearBelt04.bmp")
        Me.ImageListTab.Images.SetKeyName(3, "SplineInt04.bmp")
        Me.ImageListTab.Images.SetKeyName(4, "Sprocket04.bmp")
        Me.ImageListTab.Images.SetKeyName(5, "Spur04.bmp")
        Me.ImageListTab.Images.SetKeyName(6, "V Belt04.bmp")
        Me.ImageListTab.Images.SetKeyName(7, "WormSet04.bmp")
        '
        'picScreen
        '
        Me.picScreen.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.picScreen, "picScreen")
        Me.picScreen.Name = "picScreen"
        Me.picScreen.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'picScreen2
        '
        Me.picScreen2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.picScreen2, "picScreen2")
        Me.picScreen2.Name = "picScreen2"
        Me.picScreen2.TabStop = False
        '
        'frmGearTrax
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ControlBox = False
        Me.Controls.Add(Me.picScreen2)
        Me.Controls.Add(Me.picScreen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGearTrax"
        CType(Me.picScreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picScreen2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Timer1 As Timer
    Friend WithEvents picScreen As PictureBox
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ImageListTab As ImageList
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents ImageListTabgs As ImageList
    ''' <summary>
    ''' Added to Controls before picScreen, which places it above picScreen in the z-order so it
    ''' takes the mouse events. The form has no border or control box, so resizing and the window
    ''' buttons are handled through this overlay.
    ''' </summary>
    Friend WithEvents picScreen2 As PictureBox
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents FontDialog1 As FontDialog

End Class

''' <summary>
''' Platform-invoke wrapper for the Win32 BitBlt function. It copies a rectangle of pixels from the
''' source device context to the destination using the raster operation in dwRop, and returns False
''' on failure.
''' </summary>
Public Class GDI32

    Public Declare Function BitBlt Lib "gdi32.dll" (ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean

End Class
