Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Math
Imports System.Runtime.Serialization.Formatters.Soap

''' <summary>
''' The graphics window's state, view routines, status text and mouse joins.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmGearTrax
    Inherits System.Windows.Forms.Form

#Region "Enumerations"
    ''' <summary>
    ''' The tabs of the main window, in the order of FormControls.enmGearTraxTabs; the tab after the
    ''' last gear family (the options) keeps no view of its own.
    ''' </summary>
    Public Enum frmGearTrax_TABINDEX
        Spur = 0
        BevelGears = 1
        Sprockets = 2
        GearBelts = 3
        BeltPulleys = 4
        WormGears = 5
        Involute_Splines = 6
        CycloidalGears = 7
        Elliptical = 8
        GearToothViewer = 9
    End Enum

    ''' <summary>
    ''' The component family of each tab, numbered as the tabs are.
    ''' </summary>
    Public Enum enumGearTraxType
        SPURGEAR = 0
        BEVELGEAR = 1
        SPROCKET = 2
        GEARBELT = 3
        BELTPULLEY = 4
        WORM = 5
        INVOLUTE_SPLINE = 6
        CYCLOIDAL = 7
        ELLIPTICAL = 8
    End Enum

    ''' <summary>
    ''' Whether an edge resize of the window is under way; None is ResizeGTX.Nope.
    ''' </summary>
    Public Enum Scale_Direction
        None = ResizeGTX.Nope
    End Enum
#End Region

#Region "Variables"
    Public blnRedraw As Boolean = True
    Public blnStarting As Boolean
    Public m_blnLoadingOptions As Boolean
    ''' <summary>
    ''' Identifier of the CAD part whose assembly was opened through its link.
    ''' </summary>
    Public LinkedID As String
    ''' <summary>
    ''' The graphics of the paint in progress.
    ''' </summary>
    Public g As Graphics
    ''' <summary>
    ''' True from a mouse press on the drawing until its release; the paint then draws without
    ''' antialiasing so dragging stays quick.
    ''' </summary>
    Dim blnMouseDownSmoothing As Boolean
    ''' <summary>
    ''' Last pointer position over the window, in its client pixels.
    ''' </summary>
    Dim MSX2 As Single
    Dim MSY2 As Single
    ''' <summary>
    ''' Dash patterns (in pen widths): pitch line, pitch line 2, base line, clearance, dashed and
    ''' centre line.
    ''' </summary>
    Dim sngArray1 As Single() = {8.0F, 4.0F, 2.0F, 4.0F}
    Dim sngArray2 As Single() = {12.0F, 4.0F, 2.0F, 4.0F}
    Dim sngArray3 As Single() = {4.0F, 4.0F}
    Dim sngArray4 As Single() = {2.0F, 2.0F}
    Dim sngArray5 As Single() = {6.0F, 3.0F}
    Dim sngArray6 As Single() = {16.0F, 4.0F, 4.0F, 4.0F}
#End Region

    ''' <summary>
    ''' Builds the window and sizes the per-tab view arrays (zoom, origin and view angles).
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' The transparent mouse listener lies over the drawing, which shows through it only when
        ' the drawing is its parent.
        picScreen2.Parent = picScreen
        Dim intTabs As Integer = frmGearTrax_TABINDEX.GearToothViewer
        ReDim cI(intTabs)
        ReDim sngZeroX(intTabs)
        ReDim sngZeroY(intTabs)
        ReDim sngNS(intTabs)
        ReDim sngEW(intTabs)
    End Sub

#Region "Public Routines"
    ''' <summary>
    ''' The component being shown and edited.
    ''' </summary>
    Public ReadOnly Property ActiveObject() As Object
        Get
            Return objActiveComponent
        End Get
    End Property

    ''' <summary>
    ''' Turns the licensed CAD functions on or off. The licence check calls it with False when it
    ''' refuses: the user is told, and the CAD panels show the same message until it is turned on.
    ''' </summary>
    Public Sub EnableGearTrax(ByVal blnEnable As Boolean)
        Default1.blnCAD_Functions_Disabled = Not blnEnable
        If Not blnEnable Then MessageBox.Show(Form1.strPDisabledFeature, "GearTrax", MessageBoxButtons.OK)
    End Sub

    ''' <summary>
    ''' Writes one line of status text along the bottom of the drawing, over the lower screen
    ''' colour.
    ''' </summary>
    Public Sub DrawStatusText(ByVal strText As String)
        If picScreen Is Nothing OrElse Not picScreen.IsHandleCreated Then Exit Sub
        Using grp As Graphics = picScreen.CreateGraphics
            Using b As New SolidBrush(objOptions.Style.Color_Graphics_Screen_Lower)
                grp.FillRectangle(b, 0, picScreen.Height - 22, picScreen.Width, 22)
            End Using
            Using b As New SolidBrush(Me.ForeColor)
                Using f As New Font("Lucida Console", 9, FontStyle.Bold)
                    grp.DrawString(strText, f, b, 20, picScreen.Height - 20)
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Draws the name of the active part at the top left and, for a synchronous belt pulley, the
    ''' note on its CAD model, in pixels outside the drawing transform.
    ''' </summary>
    Private Sub DisplayOnscreenTextGTX(ByVal grp As Graphics)
        If objActiveComponent Is Nothing Then Exit Sub
        Dim state As GraphicsState = grp.Save()
        grp.ResetTransform()
        grp.ResetClip()
        grp.PageUnit = GraphicsUnit.Pixel
        Dim intTop As Integer = If(objOptions.Tether_Graphics_Form, 34, 60)
        Using b As New SolidBrush(Me.ForeColor)
            Using f As New Font("Lucida Console", 9, FontStyle.Bold)
                grp.DrawString(CStr(objActiveComponent.strName), f, b, 10, intTop)
                If TypeOf objActiveComponent Is GearBelt Then
                    Dim objBelt As GearBelt = objActiveComponent
                    Dim strNotice As String = objBelt(44)
                    If Not String.IsNullOrEmpty(strNotice) Then grp.DrawString(strNotice, f, b, 10, intTop + 16)
                End If
            End Using
        End Using
        grp.Restore(state)
    End Sub

    ''' <summary>
    ''' Adds the point (x, y) times sngScale to the end of Points.
    ''' </summary>
    Private Sub AddPoint(ByRef Points() As PointF, ByVal x As Double, ByVal y As Double, ByVal sngScale As Single)
        ReDim Preserve Points(Points.Length)
        Points(Points.Length - 1) = New PointF(CSng(x * sngScale), CSng(y * sngScale))
    End Sub

    ''' <summary>
    ''' The view tab: the options tab shows the view of the tab chosen before it.
    ''' </summary>
    Private Function ViewIndex() As Short
        If tabGearTraxSelectedIndex = frmGearTrax_TABINDEX.GearToothViewer Then Return tabGearTraxLastSelectedIndex
        Return tabGearTraxSelectedIndex
    End Function

    ''' <summary>
    ''' Sets zoom and origin of the current tab so that everything drawn fills nine tenths of the
    ''' drawing below the toolbar. A first guess counts each part as a circle of its outside (or
    ''' pitch) diameter, a rack's length, about its position (positions are in the part's units,
    ''' turned into inches by its Inch) and shows it at a third of that, leaving room for what
    ''' reaches past the circles; then the drawing is painted off screen, and the box of pixels
    ''' that the parts change is what is fitted.
    ''' </summary>
    Public Sub subZoomToFit()
        Dim Indx As Short = ViewIndex()
        Dim xMin As Double = Double.MaxValue, xMax As Double = Double.MinValue
        Dim yMin As Double = Double.MaxValue, yMax As Double = Double.MinValue
        For Each objAP As AssyPosition In objAssemblyGearTeq.colAssyPositions
            Dim objC As Object = objAP.objComponent
            If objC Is Nothing Then Exit For
            Dim dblInch As Double = objC.Inch
            If dblInch = 0 Then dblInch = 1
            Dim r As Double = PartRadius(objC) / dblInch
            Dim x As Double = objAP.dblX / dblInch
            Dim y As Double = -objAP.dblY / dblInch
            xMin = Min(xMin, x - r) : xMax = Max(xMax, x + r)
            yMin = Min(yMin, y - r) : yMax = Max(yMax, y + r)
        Next
        Dim intTop As Integer = myToolBars.Top + myToolBars.Height
        If xMax < xMin Or picScreen.Width = 0 Or picScreen.Height <= intTop Then Exit Sub
        Dim sngDpiX As Single = If(sngX = 0, 96.0F, sngX)
        Dim sngDpiY As Single = If(sngY = 0, 96.0F, sngY)
        cI(Indx) = 1 : sngZeroX(Indx) = 0 : sngZeroY(Indx) = 0
        FitBox(Indx, intTop, xMin * sngDpiX, yMin * sngDpiY, xMax * sngDpiX, yMax * sngDpiY, 0.3)
        ' What the paint draws besides the parts (background, toolbar, name): the parts moved off it.
        sngZeroX(Indx) += 10 * picScreen.Width
        Dim intBack() As Integer = PaintedPixels()
        sngZeroX(Indx) -= 10 * picScreen.Width
        Dim intPix() As Integer = PaintedPixels()
        Dim x0 As Integer = Integer.MaxValue, y0 As Integer = Integer.MaxValue, x1 As Integer = -1, y1 As Integer = -1
        For i As Integer = 0 To intPix.Length - 1
            If intPix(i) <> intBack(i) Then
                x0 = Min(x0, i Mod picScreen.Width) : x1 = Max(x1, i Mod picScreen.Width)
                y0 = Min(y0, i \ picScreen.Width) : y1 = Max(y1, i \ picScreen.Width)
            End If
        Next
        If x1 >= 0 Then FitBox(Indx, intTop, x0, y0, x1 + 1, y1 + 1, 0.9)
        If Not picScreen Is Nothing Then picScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Scales and moves the current view so that the box (x0, y0)-(x1, y1), in pixels of the
    ''' drawing as it stands, fills sngShare of the drawing below intTop, in its middle.
    ''' </summary>
    Private Sub FitBox(ByVal Indx As Short, ByVal intTop As Integer, ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal sngShare As Single)
        Dim dblH As Double = picScreen.Height - intTop
        Dim f As Double = sngShare * Min(picScreen.Width / Max(x1 - x0, 0.1), dblH / Max(y1 - y0, 0.1))
        cI(Indx) = CSng(cI(Indx) * f)
        sngZeroX(Indx) = CSng(picScreen.Width / 2 + (sngZeroX(Indx) - (x0 + x1) / 2) * f)
        sngZeroY(Indx) = CSng(intTop + dblH / 2 + (sngZeroY(Indx) - (y0 + y1) / 2) * f)
    End Sub

    ''' <summary>
    ''' The drawing's paint, made into a bitmap the size of picScreen: its pixels, row by row.
    ''' </summary>
    Private Function PaintedPixels() As Integer()
        Using bmp As New Bitmap(picScreen.Width, picScreen.Height, Imaging.PixelFormat.Format32bppArgb)
            Using grp As Graphics = Graphics.FromImage(bmp)
                picScreen_Paint(picScreen, New PaintEventArgs(grp, picScreen.ClientRectangle))
            End Using
            Dim bd As Imaging.BitmapData = bmp.LockBits(New Rectangle(Point.Empty, bmp.Size), Imaging.ImageLockMode.ReadOnly, bmp.PixelFormat)
            Dim intPix(bmp.Width * bmp.Height - 1) As Integer
            Runtime.InteropServices.Marshal.Copy(bd.Scan0, intPix, 0, intPix.Length)
            bmp.UnlockBits(bd)
            Return intPix
        End Using
    End Function

    ''' <summary>
    ''' Half the largest diameter a part shows: outside diameter where it has one, else pitch
    ''' diameter, else one unit; for a rack, half its length.
    ''' </summary>
    Private Function PartRadius(ByVal objC As Object) As Double
        If TypeOf objC Is Spur AndAlso objC.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then Return objC.intNumberOfTeeth * objC.dblCirclePitch / 2
        For Each strProp As String In {"OD", "dblBlankOD", "dblPulleyOD", "dblOutsideDiameter", "dblMajorDiameter", "dblPitchDiameter"}
            Dim prop As Reflection.PropertyInfo = objC.GetType.GetProperty(strProp, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
            If prop IsNot Nothing AndAlso prop.GetIndexParameters.Length = 0 Then
                Try
                    Dim d As Double = CDbl(prop.GetValue(objC, Nothing))
                    If d > 0 And Not Double.IsNaN(d) Then Return d / 2
                Catch
                End Try
            End If
        Next
        Return objC.Inch
    End Function

    ''' <summary>
    ''' Looks along the tooth normal of a helical gear: turned about the vertical axis by the helix
    ''' angle of the active spur gear; other parts are seen from the front.
    ''' </summary>
    Private Sub NormalToCutter()
        Dim Indx As Short = ViewIndex()
        Dim dblHelix As Double = 0
        If TypeOf objActiveComponent Is Spur Then dblHelix = Val(CType(objActiveComponent, Spur).Helix_Angle)
        sngEW(Indx) = CSng(dblHelix)
        sngNS(Indx) = 0
    End Sub

    ''' <summary>
    ''' Looks along the gear axis, at the transverse plane.
    ''' </summary>
    Private Sub NormalToTransverseView()
        Dim Indx As Short = ViewIndex()
        sngEW(Indx) = 0
        sngNS(Indx) = 0
    End Sub

    ''' <summary>
    ''' Isometric view: 45° about the vertical axis, then 35.26° (atan of 1/√2) down.
    ''' </summary>
    Private Sub IsometricCI()
        Dim Indx As Short = ViewIndex()
        sngEW(Indx) = 45
        sngNS(Indx) = CSng(Atan(1 / Sqrt(2)) * 180 / PI)
    End Sub

    ''' <summary>
    ''' One animation step: the first position (the driver) turns one degree, forward or back, and
    ''' its mates follow through their mate angles when the screen is drawn.
    ''' </summary>
    Private Sub VCRIndex(ByVal blnForward As Boolean)
        If objAssemblyGearTeq.colAssyPositions.Count = 0 Then Exit Sub
        Dim objPosition As AssyPosition = objAssemblyGearTeq.colAssyPositions.Item(1)
        If objPosition Is Nothing Then Exit Sub
        Dim sngStep As Single = CSng(PI / 180)
        If blnForward Then
            objPosition.sngMateCompensateAngle += sngStep
        Else
            objPosition.sngMateCompensateAngle -= sngStep
        End If
        If Not picScreen Is Nothing Then picScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Rebuilds colGears from the components of the assembly and redraws (the positions find
    ''' their components through colGears, so it is not rebuilt from them).
    ''' </summary>
    Public Sub colGearsRedo()
        colGears.Clear()
        For Each objC As Object In objAssemblyGearTeq.colAssyComponents
            If Not objC Is Nothing Then colGears.Add(objC)
        Next
        If Not picScreen Is Nothing Then picScreen.Refresh()
    End Sub

    ''' <summary>
    ''' DIN 5480 splines: sets the tooth count of the external spline; its reference diameter and
    ''' profile shift follow from module and tooth count.
    ''' </summary>
    Public Sub SetDIN5480_Ref_Dia_and_Modification(ByVal dblModule As Double, ByVal intTeeth As Short)
        objSplineEXT.Number_of_teeth = intTeeth
        RecalculateALL()
        If Not picScreen Is Nothing Then picScreen.Refresh()
    End Sub
#End Region

#Region "Default Annotations"
    ''' <summary>
    ''' File holding the default annotation of one annotation type.
    ''' </summary>
    Private Shared Function AnnotationFile(ByVal t As Type) As String
        Dim strFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "GearTrax")
        Return Path.Combine(strFolder, t.Name & ".gtxann")
    End Function

    ''' <summary>
    ''' The default annotation saved for the type of objAnnotation, or Nothing when none is saved
    ''' or it cannot be read.
    ''' </summary>
    Public Function GetDefaultAnnotation(ByVal objAnnotation As Object) As Object
        If objAnnotation Is Nothing Then Return Nothing
        Dim strFile As String = AnnotationFile(objAnnotation.GetType)
        If Not File.Exists(strFile) Then Return Nothing
        Try
            Using fs As New FileStream(strFile, FileMode.Open, FileAccess.Read)
                Dim objRead As Object = New SoapFormatter().Deserialize(fs)
                If objRead.GetType Is objAnnotation.GetType Then Return objRead
            End Using
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Saves the annotation shown in the main window's grid as the default of its type.
    ''' </summary>
    Public Sub SaveDefaultAnnotation()
        Dim objAnnotation As Object = My.Forms.Form1.grdData.SelectedObject
        If objAnnotation Is Nothing Then Exit Sub
        Dim strFile As String = AnnotationFile(objAnnotation.GetType)
        Try
            Directory.CreateDirectory(Path.GetDirectoryName(strFile))
            Using fs As New FileStream(strFile, FileMode.Create, FileAccess.Write)
                Dim sf As New SoapFormatter()
                sf.Serialize(fs, objAnnotation)
            End Using
        Catch ex As Exception
            MessageBox.Show("The default annotation could not be saved: " & ex.Message, "GearTrax", MessageBoxButtons.OK)
        End Try
    End Sub
#End Region

#Region "Mouse and Window Events"
    ''' <summary>
    ''' A press on the drawing: records the button and where it went down (client and screen
    ''' position), starts an edge resize when over the left, right or bottom edge of an untethered
    ''' window, and switches smoothing off until the release. The window takes the focus, which the
    ''' wheel follows.
    ''' </summary>
    Private Sub picScreen_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picScreen.MouseDown
        Me.Focus()
        blnMMouseDown = False
        blnRMouseDown = False
        blnLMouseDown = False
        sngMouseDownX = e.X
        sngMouseDownY = e.Y
        m_pntMouseDown = Control.MousePosition
        blnMouseDownSmoothing = True
        Select Case e.Button
            Case MouseButtons.Left : blnLMouseDown = True
            Case MouseButtons.Middle : blnMMouseDown = True
            Case MouseButtons.Right : blnRMouseDown = True
        End Select
        ResizeBy = ResizeGTX.Nope
        If blnLMouseDown And Not objOptions.Tether_Graphics_Form Then
            RightEdge = CShort(Me.Left + Me.Width)
            BottomEdge = CShort(Me.Top + Me.Height)
            If OverLeftEdgeGFX And OverBottomEdgeGFX Then
                ResizeBy = ResizeGTX.SW
            ElseIf OverRightEdgeGFX And OverBottomEdgeGFX Then
                ResizeBy = ResizeGTX.SE
            ElseIf OverLeftEdgeGFX Then
                ResizeBy = ResizeGTX.W
            ElseIf OverRightEdgeGFX Then
                ResizeBy = ResizeGTX.E
            ElseIf OverBottomEdgeGFX Then
                ResizeBy = ResizeGTX.S
            End If
        End If
    End Sub

    ''' <summary>
    ''' A click on the drawing of a tethered window lets the main window come forward again.
    ''' </summary>
    Private Sub picScreen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picScreen.Click
        If objOptions.Tether_Graphics_Form Then
            Form1.TopMost = False
            Me.TopMost = False
        End If
    End Sub

    ''' <summary>
    ''' A double click on the drawing, away from the edges, zooms to fit.
    ''' </summary>
    Private Sub picScreen_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles picScreen.DoubleClick
        If OverLeftEdgeGFX Or OverRightEdgeGFX Or OverBottomEdgeGFX Then Exit Sub
        subZoomToFit()
    End Sub
#End Region

End Class

''' <summary>
''' The buttons of the graphics window's toolbar, numbered from 0 in the order they are laid out:
''' six standard views, the two view toggles (normal to cutter, transverse), zoom to fit, the five
''' mouse modes, the two orientations and the five animation buttons. ToolBarsKC.ActiveButton
''' holds the 1-based slot of the held button (value + 1), so Nope, no button, is -1 and
''' highlights no slot.
''' </summary>
Public Enum ToolBarButtonsKC
    Front
    Back
    Left
    Right
    Top
    Isometric
    Zoom_Normal_to_Cutter
    Zoom_to_Transverse_View
    Zoom_to_Fit
    Zoom_Area
    Zoom_In_Out
    Pan
    Rotate_the_View
    Drive
    Vertical_Orientation
    Horizontal_Orientation
    Pause
    Play_Foward
    Play_Reverse
    Step_Back
    Step_Forward
    Nope = -1
End Enum
