Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The graphics window as the program starts it (Form1 shown, which shows frmGearTrax), driven
''' through its toolbar and mouse events on the default spur pair.
''' </summary>
Public Class GraphicsTests

    Private ReadOnly gfx As frmGearTrax

    Public Sub New()
        DefaultSpurPair()
        gfx = GearTrax.My.MyProject.Forms.frmGearTrax
        DefaultGTX.tabGearTraxSelectedIndex = 0
        Default1.objAssemblyGearTeq = DefaultGTX.objSpurAssy
        Default1.objActiveComponent = DefaultGTX.objSpurGear1
        Default1.objActivePosition = DefaultGTX.objAPSpurGear1
    End Sub

    ''' <summary>Raises a protected mouse event of c (OnMouseDown, OnMouseMove, OnMouseUp) of button b.</summary>
    Private Shared Sub Mouse(c As Control, strEvent As String, x As Integer, y As Integer, Optional b As MouseButtons = MouseButtons.Left)
        GetType(Control).GetMethod(strEvent, BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(c, {New MouseEventArgs(b, 1, x, y, 0)})
    End Sub

    ''' <summary>A click on toolbar button b: a mouse-up in the middle of its slot on picScreen2.</summary>
    Private Sub Tool(b As ToolBarButtonsKC)
        With CreateControls.myToolBars
            Mouse(gfx.picScreen2, "OnMouseUp", .Left + CInt(b) * .Spacing + .Spacing \ 2, .Top + .Height \ 2)
        End With
    End Sub

    ''' <summary>
    ''' Paints picScreen into a bitmap through its Paint event and returns the box around the
    ''' pixels drawn in the colours of the active assembly's parts.
    ''' </summary>
    Private Function DrawnBox() As Rectangle
        Dim w As Integer = gfx.picScreen.Width, h As Integer = gfx.picScreen.Height
        Dim colColors As New List(Of Color)
        For Each ap As AssyPosition In Default1.objAssemblyGearTeq.colAssyPositions
            colColors.Add(ap.objComponent.Part_Color)
        Next
        Dim x0 = w, y0 = h, x1 = -1, y1 = -1
        Using bmp As New Bitmap(w, h)
            Using g = Graphics.FromImage(bmp)
                GetType(Control).GetMethod("OnPaint", BindingFlags.NonPublic Or BindingFlags.Instance) _
                    .Invoke(gfx.picScreen, {New PaintEventArgs(g, New Rectangle(0, 0, w, h))})
            End Using
            For y = 0 To h - 1
                For x = 0 To w - 1
                    Dim p = bmp.GetPixel(x, y)
                    If colColors.Exists(Function(c) Near(p, c)) Then
                        x0 = Math.Min(x0, x) : x1 = Math.Max(x1, x)
                        y0 = Math.Min(y0, y) : y1 = Math.Max(y1, y)
                    End If
                Next
            Next
        End Using
        Return Rectangle.FromLTRB(x0, y0, x1 + 1, y1 + 1)
    End Function

    Private Shared Function Near(a As Color, b As Color) As Boolean
        Return Math.Abs(CInt(a.R) - b.R) + Math.Abs(CInt(a.G) - b.G) + Math.Abs(CInt(a.B) - b.B) < 30
    End Function

    ''' <summary>
    ''' Whether r lies whole in the drawing below the toolbar: under the toolbar strip and clear of
    ''' the 5 pixels at the other edges, where the paint clips what passes them.
    ''' </summary>
    Private Function Whole(r As Rectangle) As Boolean
        Return r.Left > 5 And r.Top > myToolBars.Top + myToolBars.Height And r.Right < gfx.picScreen.Width - 5 And r.Bottom < gfx.picScreen.Height - 5
    End Function

    <Fact>
    Public Sub ZoomToFitFramesTheSpurPair()
        Tool(ToolBarButtonsKC.Front)
        Tool(ToolBarButtonsKC.Zoom_to_Fit)
        Dim r = DrawnBox()
        Dim w = gfx.picScreen.Width, h = gfx.picScreen.Height - myToolBars.Top - myToolBars.Height
        ' Both gears lie whole below the toolbar and fill 0.9 of that along the tighter side.
        Assert.True(Whole(r), r.ToString)
        Dim fill = Math.Max(r.Width / w, r.Height / h)
        Assert.InRange(fill, 0.87, 0.91)
    End Sub

    ''' <summary>
    ''' The wheel over the drawing, after a click on it, zooms about the pointer: under Mono the
    ''' wheel goes to the focused window, which the click makes the graphics window.
    ''' </summary>
    <Fact>
    Public Sub WheelAfterAClickZoomsAboutThePointer()
        Tool(ToolBarButtonsKC.Front)
        Tool(ToolBarButtonsKC.Zoom_to_Fit)
        Dim p As New Point(300, 150)
        Cursor.Position = gfx.picScreen.PointToScreen(p)
        Mouse(gfx.picScreen, "OnMouseDown", p.X, p.Y)
        Mouse(gfx.picScreen, "OnMouseUp", p.X, p.Y)
        Assert.True(gfx.Focused)
        Dim ci = gfx.cI(0), x = gfx.sngZeroX(0), y = gfx.sngZeroY(0)
        GetType(Control).GetMethod("OnMouseWheel", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(gfx, {New MouseEventArgs(MouseButtons.None, 0, p.X, p.Y, -120)})
        ' A notch down multiplies the zoom by 1.2; the point under the pointer stays there.
        Assert.Equal(1.2, gfx.cI(0) / ci, 3)
        Assert.Equal(p.X - (p.X - x) * 1.2, gfx.sngZeroX(0), 0)
        Assert.Equal(p.Y - (p.Y - y) * 1.2, gfx.sngZeroY(0), 0)
    End Sub

    ''' <summary>
    ''' A family not viewed yet (its view as at start), picked in the family combo on Form1, shows
    ''' its parts whole in its first view.
    ''' </summary>
    <Fact>
    Public Sub FirstViewOfAFamilyShowsItWhole()
        Dim f = StartedForm1()
        gfx.cI(8) = 0 : gfx.sngZeroX(8) = 0 : gfx.sngZeroY(8) = 0
        For Each strFamily In {"Elliptical", "Spur_Helical"}
            Dim e As New MouseEventArgs(MouseButtons.Left, 1, cboGearTraxTabs.Left + cboGearTraxTabs.Width \ 2, cboGearTraxTabs.Top + cboGearTraxTabs.Height \ 2, 0)
            GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PIX, {e})
            GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PIX, {e})
            f.List1.SelectedIndex = f.List1.Items.Cast(Of Object).ToList.FindIndex(Function(o) o.ToString = strFamily)
            If strFamily = "Elliptical" Then
                Dim r = DrawnBox()
                Assert.True(Whole(r), r.ToString)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rack and Pinion picked in the spur screen's mode box: Zoom to fit shows the 28-tooth rack,
    ''' far longer than a gear, whole with its pinion.
    ''' </summary>
    <Fact>
    Public Sub ZoomToFitShowsTheWholeRack()
        Dim f = StartedForm1()
        Dim pick = Sub(strMode As String)
                       Dim e As New MouseEventArgs(MouseButtons.Left, 1, cboSpurGearMode.Left + cboSpurGearMode.Width \ 2, cboSpurGearMode.Top + cboSpurGearMode.Height \ 2, 0)
                       GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PIX, {e})
                       GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PIX, {e})
                       f.List1.SelectedIndex = f.List1.Items.Cast(Of Object).ToList.FindIndex(Function(o) o.ToString = strMode)
                   End Sub
        pick("Rack_and_Pinion")
        Try
            Tool(ToolBarButtonsKC.Front)
            Tool(ToolBarButtonsKC.Zoom_to_Fit)
            ' Fitted to at most 0.9 of the drawing below the toolbar: a rack cut off at its edge fills more.
            Dim r = DrawnBox()
            Assert.True(Whole(r), r.ToString)
            Assert.InRange(Math.Max(r.Width / gfx.picScreen.Width, r.Height / (gfx.picScreen.Height - myToolBars.Top - myToolBars.Height)), 0.5, 0.91)
        Finally
            pick("External_Set")
        End Try
    End Sub

    <Fact>
    Public Sub PanDragMovesTheDrawing()
        Tool(ToolBarButtonsKC.Front)
        Tool(ToolBarButtonsKC.Zoom_to_Fit)
        Dim before = DrawnBox()
        Tool(ToolBarButtonsKC.Pan)
        ' Drag 40 right and 25 down: the drawing follows by the same pixels.
        Mouse(gfx.picScreen, "OnMouseDown", 200, 200)
        Mouse(gfx.picScreen, "OnMouseMove", 240, 225)
        Mouse(gfx.picScreen, "OnMouseUp", 240, 225)
        Tool(ToolBarButtonsKC.Pan)
        Dim after = DrawnBox()
        Assert.Equal(New Point(before.X + 40, before.Y + 25), after.Location)
    End Sub

    ''' <summary>With Pan checked the middle button drags the drawing too, and leaves the view unturned.</summary>
    <Fact>
    Public Sub PanDragWithTheMiddleButtonMovesTheDrawing()
        Tool(ToolBarButtonsKC.Pan)
        Dim x = gfx.sngZeroX(0), y = gfx.sngZeroY(0), ns = gfx.sngNS(0), ew = gfx.sngEW(0)
        Mouse(gfx.picScreen, "OnMouseDown", 200, 200, MouseButtons.Middle)
        Mouse(gfx.picScreen, "OnMouseMove", 240, 225, MouseButtons.Middle)
        Mouse(gfx.picScreen, "OnMouseUp", 240, 225, MouseButtons.Middle)
        Tool(ToolBarButtonsKC.Pan)
        Assert.Equal({x + 40, y + 25, ns, ew}, {gfx.sngZeroX(0), gfx.sngZeroY(0), gfx.sngNS(0), gfx.sngEW(0)})
    End Sub

    ''' <summary>Untethered, the pointer on the toolbar strip at the window's left edge shows the sizing cursor.</summary>
    <Fact>
    Public Sub UntetheredToolbarStripShowsTheSizingCursorAtTheEdge()
        objOptions.Tether_Graphics_Form = False
        Try
            Mouse(gfx.picScreen2, "OnMouseMove", 3, 20, MouseButtons.None)
            Assert.Equal(Cursors.SizeWE, gfx.picScreen2.Cursor)
        Finally
            objOptions.Tether_Graphics_Form = True
        End Try
    End Sub

    <Fact>
    Public Sub AnimationStepTurnsTheDriverAndItsMate()
        Dim a1 = DefaultGTX.objAPSpurGear1.sngMateCompensateAngle
        Dim a2 = DefaultGTX.objAPSpurGear2.sngMateCompensateAngle
        Tool(ToolBarButtonsKC.Step_Forward)
        ' The driver (18 teeth) turns 1° = 0.017453 rad; the 28-tooth mate turns back by the
        ' pitch diameter ratio: -0.017453 × 18 / 28 = -0.011220 rad.
        Assert.Equal(0.017453, DefaultGTX.objAPSpurGear1.sngMateCompensateAngle - a1, 5)
        Assert.Equal(-0.01122, DefaultGTX.objAPSpurGear2.sngMateCompensateAngle - a2, 5)
    End Sub

    ''' <summary>
    ''' Play clicked twice more while the animation plays (its loop lets clicks through) starts no
    ''' second run: the driver doesn't turn in those clicks, and one Pause ends the play.
    ''' </summary>
    <Fact>
    Public Sub PlayClickedWhilePlayingStartsNoSecondRun()
        Dim sngTurned As Single = -1
        Dim tmrPause As New Timer With {.Interval = 50}
        AddHandler tmrPause.Tick, Sub() Tool(ToolBarButtonsKC.Pause)
        Dim tmrPlay As New Timer With {.Interval = 20}
        AddHandler tmrPlay.Tick,
            Sub()
                tmrPlay.Stop() : tmrPause.Start()
                Dim a = DefaultGTX.objAPSpurGear1.sngMateCompensateAngle
                Tool(ToolBarButtonsKC.Play_Foward)
                Tool(ToolBarButtonsKC.Play_Foward)
                sngTurned = DefaultGTX.objAPSpurGear1.sngMateCompensateAngle - a
            End Sub
        tmrPlay.Start()
        Tool(ToolBarButtonsKC.Play_Foward)
        tmrPause.Stop()
        Assert.Equal(0.0F, sngTurned)
    End Sub

    <Fact>
    Public Sub TopViewShowsThePairEdgeOn()
        Tool(ToolBarButtonsKC.Front)
        Tool(ToolBarButtonsKC.Zoom_to_Fit)
        Dim front = DrawnBox()
        Tool(ToolBarButtonsKC.Top)
        Dim top = DrawnBox()
        Tool(ToolBarButtonsKC.Front)
        ' From above the pair is still drawn but shrinks to its face and hub widths.
        Assert.True(top.Width > front.Width / 2 And top.Height < front.Height / 2, top.ToString)
    End Sub

    ''' <summary>
    ''' An internal pair in a planet figure other than 5 with three planets (as a planetary file
    ''' opens it; no position is a planet): the paint draws the pair as it does outside the figure,
    ''' the ring's cylinder, pins and line of action included.
    ''' </summary>
    <Fact>
    Public Sub InternalPairInAPlanetFigureIsDrawnWhole()
        Dim Paint = Function()
                        Dim bmp As New Bitmap(gfx.picScreen.Width, gfx.picScreen.Height)
                        Using g = Graphics.FromImage(bmp)
                            GetType(Control).GetMethod("OnPaint", BindingFlags.NonPublic Or BindingFlags.Instance) _
                                .Invoke(gfx.picScreen, {New PaintEventArgs(g, New Rectangle(0, 0, bmp.Width, bmp.Height))})
                        End Using
                        Return bmp
                    End Function
        Dim intPlanets = objSpurAssy.intPlanets
        objSpurAssy.Spur_Gear_Mode = SpurGearMode.Internal_Set
        Try
            Tool(ToolBarButtonsKC.Front)
            Tool(ToolBarButtonsKC.Zoom_to_Fit)
            Dim plain = Paint()
            objSpurAssy.Mode_Planet = Options.PlanetMode.Figure_9 : objSpurAssy.intPlanets = 3
            Dim planet = Paint()
            Dim intDiffer = 0
            For y = 0 To plain.Height - 1
                For x = 0 To plain.Width - 1
                    If plain.GetPixel(x, y) <> planet.GetPixel(x, y) Then intDiffer += 1
                Next
            Next
            Assert.Equal(0, intDiffer)
        Finally
            objSpurAssy.Mode_Planet = Options.PlanetMode.None : objSpurAssy.intPlanets = intPlanets
            objSpurAssy.Spur_Gear_Mode = SpurGearMode.External_Set
        End Try
    End Sub

    ''' <summary>
    ''' Each family's screen, with the assembly and active part that SwitchComponentScreen sets,
    ''' draws its default parts, and Zoom to fit brings them whole, also what reaches past their
    ''' outside circles (the worm under its wheel, the internal spline's blank, the elliptical
    ''' pair), to more than half the window.
    ''' </summary>
    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(3)>
    <InlineData(4)>
    <InlineData(5)>
    <InlineData(6)>
    <InlineData(7)>
    <InlineData(8)>
    Public Sub EachFamilyIsDrawnOnItsScreen(intTab As Integer)
        Dim asm = {DefaultGTX.objSpurAssy, DefaultGTX.objBevelAssy, DefaultGTX.objSprocketAssy, DefaultGTX.objGearBeltAssy,
                   DefaultGTX.objPulleyAssy, DefaultGTX.objWormAssy, DefaultGTX.objSplineAssy, DefaultGTX.objCycloidalAssy,
                   DefaultGTX.objEllipticalAssy}(intTab)
        DefaultGTX.tabGearTraxSelectedIndex = intTab
        Default1.objAssemblyGearTeq = asm
        Default1.objActivePosition = asm.colAssyPositions.Item(1)
        Default1.objActiveComponent = Default1.objActivePosition.objComponent
        Tool(ToolBarButtonsKC.Front)
        Tool(ToolBarButtonsKC.Zoom_to_Fit)
        Dim r = DrawnBox()
        Assert.True(Math.Max(r.Width / gfx.picScreen.Width, r.Height / gfx.picScreen.Height) > 0.5, r.ToString)
        Assert.True(Whole(r), r.ToString)
    End Sub
End Class
