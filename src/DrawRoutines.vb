Imports System.Math
Imports System.Drawing.Drawing2D

''' <summary>
''' Drawing of parts on the graphics window. A point given in a part's local frame is turned
''' about Z by the part's angle, moved by its position (X0, Y0, Z0), turned by the view (sngEW
''' about the screen's vertical axis, then sngNS about its horizontal axis, both in degrees),
''' projected onto the screen plane and multiplied by the scale (page units are inches, with the
''' origin already translated by the caller). Arc directions: 1 counterclockwise, -1 clockwise, in
''' the coordinates as given.
''' </summary>
Public Module DrawRoutines

#Region "Points"
    ''' <summary>View rotation and projection of a 3D point; dir below 0 undoes the rotation.</summary>
    Public Sub RotatePoint3d(ByRef X As Single, ByRef Y As Single, ByVal Z As Single, ByVal sngEW As Single, ByVal sngNS As Single, ByVal intDirection As Short)
        ' Widens the Single inputs to Double through ViewPoint and writes the projected screen X
        ' and Y back into the caller's variables; Z is only read and no depth is returned. For
        ' example sngEW = 90, sngNS = 0 and the point (1, 0, 0) come back as (0, 0), the X axis
        ' seen end-on.
        Dim p As PointF = ViewPoint(X, Y, Z, sngEW, sngNS, intDirection)
        X = p.X : Y = p.Y
    End Sub

    ''' <summary>
    ''' Orthographic view. The forward path turns about the vertical axis by sngEW, which mixes x
    ''' and z. It then turns about the horizontal axis by sngNS, which mixes y and the new z, and
    ''' drops the depth. The negative-direction path applies the opposite angles in reverse order.
    ''' It exactly undoes the forward turns when z is the depth the forward turns would have
    ''' produced; any other z gives a different point.
    ''' </summary>
    Private Function ViewPoint(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal sngEW As Double, ByVal sngNS As Double, Optional ByVal intDirection As Short = 1) As PointF
        Dim e As Double = sngEW * DEG2RAD, n As Double = sngNS * DEG2RAD
        ' Any negative intDirection takes the inverse path; zero and positive values both take the
        ' forward path.
        If intDirection < 0 Then
            Dim y1 As Double = y * Cos(-n) - z * Sin(-n), z1 As Double = y * Sin(-n) + z * Cos(-n)
            Dim x2 As Double = x * Cos(-e) - z1 * Sin(-e)
            Return New PointF(CSng(x2), CSng(y1))
        End If
        ' Example with sngEW = 30, sngNS = 0 and the point (1, 0, 0): xa = cos 30° = 0.866, za =
        ' 0.5 and yb = 0, so the point lands at (0.866, 0).
        Dim xa As Double = x * Cos(e) - z * Sin(e), za As Double = x * Sin(e) + z * Cos(e)
        Dim yb As Double = y * Cos(n) - za * Sin(n)
        ' Only x and y survive, so points that differ only in depth along the view direction
        ' coincide on screen, and there is no perspective.
        Return New PointF(CSng(xa), CSng(yb))
    End Function

    ''' <summary>Local point -> screen: turn about Z (radians), move, view, scale.</summary>
    Private Function ToScreen(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal dblRot As Double,
                              ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double,
                              ByVal sngEW As Double, ByVal sngNS As Double, ByVal dblScale As Double) As PointF
        ' The part's turn is about its own Z axis and counterclockwise for a positive dblRot in
        ' radians. It comes before the move, so the part spins about its own origin rather than
        ' the world origin.
        Dim xr As Double = x * Cos(dblRot) - y * Sin(dblRot)
        Dim yr As Double = x * Sin(dblRot) + y * Cos(dblRot)
        ' Called with the default direction 1, so this is always the forward view turn.
        Dim p As PointF = ViewPoint(xr + X0, yr + Y0, z + Z0, sngEW, sngNS)
        ' Scaling after projection keeps the scale uniform on screen whatever the view angles.
        Return New PointF(CSng(p.X * dblScale), CSng(p.Y * dblScale))
    End Function

    ''' <summary>Point (a, b) of a sketch plane given by its normal axis, as x, y, z.</summary>
    Private Function OnPlane(ByVal chrPlane As Char, ByVal a As Double, ByVal b As Double, ByVal c As Double) As Double()
        ' The letter names the plane's normal: a and b fill the other two axes in order and c goes
        ' on the normal, so "X" with (1, 2, 3) gives (3, 1, 2). Lower case is accepted, and any
        ' letter other than X or Y, including Z, yields the XY plane.
        Select Case Char.ToUpper(chrPlane)
            Case "X"c : Return {c, a, b}
            Case "Y"c : Return {a, c, b}
            Case Else : Return {a, b, c}
        End Select
    End Function

    ''' <summary>Turns x,y about (cx,cy) by dblAngle degrees, clockwise for a positive angle.</summary>
    Public Sub RotatePointDBL(ByRef x As Double, ByRef y As Double, ByVal cx As Double, ByVal cy As Double, ByVal dblAngle As Double)
        ' The angle is negated so that a positive dblAngle turns clockwise in a Y-up frame: (1, 0)
        ' about (0, 0) by 90 gives (0, -1).
        Dim a As Double = -dblAngle * DEG2RAD
        Dim dx As Double = x - cx, dy As Double = y - cy
        x = cx + dx * Cos(a) - dy * Sin(a)
        y = cy + dx * Sin(a) + dy * Cos(a)
    End Sub

    Public Sub RotatePointSNG(ByRef x As Single, ByRef y As Single, ByVal cx As Single, ByVal cy As Single, ByVal sngAngle As Single)
        ' Widening to Double lets the Single form share RotatePointDBL; the results are rounded
        ' back to Single on return.
        Dim dx As Double = x, dy As Double = y
        RotatePointDBL(dx, dy, cx, cy, sngAngle)
        x = CSng(dx) : y = CSng(dy)
    End Sub

    ''' <summary>Appends (x, y) times the scale to the point array.</summary>
    Public Sub AddPoint(ByRef Points() As PointF, ByVal x As Double, ByVal y As Double, ByVal dblScale As Double)
        ' A Nothing array is first made empty, so the first call leaves exactly one point.
        If Points Is Nothing Then Points = New PointF() {}
        ' Each call grows the array by one element, copying the points already held.
        ReDim Preserve Points(Points.Length)
        ' No view turn or projection happens here, so x and y must already be screen-plane values;
        ' only the scale is applied.
        Points(Points.Length - 1) = New PointF(CSng(x * dblScale), CSng(y * dblScale))
    End Sub

    ''' <summary>
    ''' Fewer than two points draws nothing. Open outlines always use straight segments whatever the
    ''' tension. Closed ones use a cardinal curve only when the tension is above zero and there are
    ''' at least three points; otherwise they are drawn as a polygon.
    ''' </summary>
    Private Sub DrawPoly(ByVal g As Graphics, ByVal myPen As Pen, ByVal pts As List(Of PointF), ByVal blnClosed As Boolean, Optional ByVal sngTension As Single = 0)
        If pts.Count < 2 Then Exit Sub
        If blnClosed Then
            If sngTension > 0 AndAlso pts.Count > 2 Then DrawCurvePath(g, myPen, pts.ToArray(), sngTension, True) Else g.DrawPolygon(myPen, pts.ToArray())
        Else
            g.DrawLines(myPen, pts.ToArray())
        End If
    End Sub

    Public Sub DrawCurveCI(ByVal G As Graphics, ByVal myPen As Pen, ByVal Points() As PointF, ByVal sngTension As Single)
        ' A missing array or a single point is skipped, because a curve needs at least two points.
        If Points Is Nothing OrElse Points.Length < 2 Then Exit Sub
        DrawCurvePath(G, myPen, Points, sngTension, False)
    End Sub

    ''' <summary>
    ''' Cardinal curve through the points, open or closed, drawn as a path: Mono's GDI+ draws nothing
    ''' for DrawCurve or DrawClosedCurve with a tension above 0 once PageUnit is Inch.
    ''' </summary>
    Private Sub DrawCurvePath(ByVal g As Graphics, ByVal myPen As Pen, ByVal pts() As PointF, ByVal sngTension As Single, ByVal blnClosed As Boolean)
        ' Using disposes the path right after it is drawn.
        Using gp As New GraphicsPath
            If blnClosed Then gp.AddClosedCurve(pts, sngTension) Else gp.AddCurve(pts, sngTension)
            g.DrawPath(myPen, gp)
        End Using
    End Sub
#End Region

#Region "Lines and arcs"
    ''' <summary>Arc from start to end about the centre, in the sketch plane, turned by sngAngle degrees.</summary>
    Public Sub DrawArc3dByCSE(ByVal g As Graphics, ByVal myPen As Pen, ByVal chrPlane As Char,
                              ByVal Xs As Double, ByVal Ys As Double, ByVal Xe As Double, ByVal Ye As Double,
                              ByVal Xc As Double, ByVal Yc As Double, ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double,
                              ByVal sngEW As Single, ByVal sngNS As Single, ByVal sngAngle As Single, ByVal intSegments As Integer,
                              ByVal dblScale As Double, ByVal intDirection As Integer)
        ' The radius comes from the start point only. The end point contributes just its direction
        ' from the centre, so an end point off the circle still ends the arc on the start point's
        ' radius.
        Dim r As Double = Sqrt((Xs - Xc) ^ 2 + (Ys - Yc) ^ 2)
        ' Atan2 gives angles from -pi to pi, measured counterclockwise from +X about the centre.
        Dim a1 As Double = Atan2(Ys - Yc, Xs - Xc), a2 As Double = Atan2(Ye - Yc, Xe - Xc)
        Dim sweep As Double
        ' Direction 0 counts as counterclockwise. The loops force the sweep into (0, 2pi] for
        ' counterclockwise and [-2pi, 0) for clockwise: a start at 0° and an end at 90° sweep +90°
        ' counterclockwise or -270° clockwise. Equal start and end angles give a full turn either
        ' way.
        If intDirection >= 0 Then
            sweep = a2 - a1 : While sweep <= 0 : sweep += 2 * PI : End While
        Else
            sweep = a2 - a1 : While sweep >= 0 : sweep -= 2 * PI : End While
        End If
        ' When the endpoints coincide and rounding left the sweep just short of a full turn, it is
        ' set to exactly plus or minus 2pi so the circle closes.
        If Abs(sweep) >= 2 * PI - 0.0000001 AndAlso Abs(Xs - Xe) + Abs(Ys - Ye) < 0.0000001 Then sweep = Sign(sweep) * 2 * PI
        ' Uses at least two segments, at least intSegments, and at least one per 5 degrees of
        ' sweep. A 90° arc with intSegments 8 gets 18 segments; a full circle gets 72.
        Dim n As Integer = Max(Max(intSegments, 2), CInt(Abs(sweep) / (5 * DEG2RAD)))
        Dim pts As New List(Of PointF)
        ' Running k from 0 to n gives n + 1 points, so both the start and the end point are
        ' included.
        For k As Integer = 0 To n
            Dim a As Double = a1 + sweep * k / n
            ' The arc is built flat, with 0 on the plane's normal; its offset along the normal
            ' comes only from X0, Y0 and Z0.
            Dim p() As Double = OnPlane(chrPlane, Xc + r * Cos(a), Yc + r * Sin(a), 0)
            ' sngAngle is in degrees and is converted here. The turn is about the part's Z axis,
            ' applied after the point has been placed on the sketch plane.
            pts.Add(ToScreen(p(0), p(1), p(2), sngAngle * DEG2RAD, X0, Y0, Z0, sngEW, sngNS, dblScale))
        Next
        DrawPoly(g, myPen, pts, False)
    End Sub

    ''' <summary>Line whose ends are turned by dblRot radians about (Xc, Yc) before the move.</summary>
    Public Sub DrawLine3dRev2(ByVal g As Graphics, ByVal myPen As Pen, ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double,
                              ByVal X2 As Double, ByVal Y2 As Double, ByVal Z2 As Double, ByVal Xc As Double, ByVal Yc As Double,
                              ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double, ByVal sngEW As Single, ByVal sngNS As Single,
                              ByVal dblRot As Double, ByVal dblScale As Double, ByVal intDirection As Integer)
        ' Only the sign of intDirection matters: a negative value reverses the turn, and 0 behaves
        ' like a positive value.
        Dim a As Double = dblRot * Sign(IIf(intDirection = 0, 1, intDirection))
        ' Shifting the ends by (-Xc, -Yc) and adding (Xc, Yc) to the move makes the turn pivot
        ' about (Xc, Yc). Example with Xc = 1, Yc = 0, end (2, 0) and dblRot = pi/2: the local (1,
        ' 0) turns to (0, 1), and the move puts it at (X0 + 1, Y0 + 1).
        Dim p1 As PointF = ToScreen(X1 - Xc, Y1 - Yc, Z1, a, X0 + Xc, Y0 + Yc, Z0, sngEW, sngNS, dblScale)
        Dim p2 As PointF = ToScreen(X2 - Xc, Y2 - Yc, Z2, a, X0 + Xc, Y0 + Yc, Z0, sngEW, sngNS, dblScale)
        ' Every step from the local frame to the screen is linear, so transforming just the two
        ' ends and joining them gives the same straight line.
        g.DrawLine(myPen, p1, p2)
    End Sub

    Public Sub DrawLine3dRev1(ByVal g As Graphics, ByVal myPen As Pen, ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double,
                              ByVal X2 As Double, ByVal Y2 As Double, ByVal Z2 As Double,
                              ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double, ByVal sngEW As Single, ByVal sngNS As Single,
                              ByVal dblRot As Double, ByVal dblScale As Double, ByVal intDirection As Integer)
        ' The pivot is the local origin, so the turn is about the part's own Z axis.
        DrawLine3dRev2(g, myPen, X1, Y1, Z1, X2, Y2, Z2, 0, 0, X0, Y0, Z0, sngEW, sngNS, dblRot, dblScale, intDirection)
    End Sub

    ''' <summary>Line of a part whose axis is tilted by dblShaftAngle degrees about X.</summary>
    Public Sub DrawLine3d(ByVal g As Graphics, ByVal myPen As Pen, ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double,
                          ByVal X2 As Double, ByVal Y2 As Double, ByVal Z2 As Double,
                          ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double, ByVal dblShaftAngle As Double,
                          ByVal sngEW As Single, ByVal sngNS As Single, ByVal dblRot As Double, ByVal dblScale As Double, ByVal intDirection As Integer)
        ' Each end is tilted about X by the shaft angle, in degrees and with no tilt about Y,
        ' before the usual turn, move and view.
        Dim t1() As Double = Tilt(X1, Y1, Z1, dblShaftAngle, 0), t2() As Double = Tilt(X2, Y2, Z2, dblShaftAngle, 0)
        DrawLine3dRev2(g, myPen, t1(0), t1(1), t1(2), t2(0), t2(1), t2(2), 0, 0, X0, Y0, Z0, sngEW, sngNS, dblRot, dblScale, intDirection)
    End Sub

    ''' <summary>Turns a point by dblAboutX then dblAboutY degrees.</summary>
    Private Function Tilt(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal dblAboutX As Double, ByVal dblAboutY As Double) As Double()
        ' Turns about X first and then about Y, both right-handed and in degrees. For example (0,
        ' 1, 0) tilted 90 about X becomes (0, 0, 1).
        Dim a As Double = dblAboutX * DEG2RAD, b As Double = dblAboutY * DEG2RAD
        Dim y1 As Double = y * Cos(a) - z * Sin(a), z1 As Double = y * Sin(a) + z * Cos(a)
        Dim x2 As Double = x * Cos(b) + z1 * Sin(b), z2 As Double = -x * Sin(b) + z1 * Cos(b)
        Return {x2, y1, z2}
    End Function

    ''' <summary>Curve through x,y pairs placed at (dblX, dblY, dblZ), tilted, turned and moved.</summary>
    Public Sub DrawSpline2D(ByVal g As Graphics, ByVal myPen As Pen, ByVal dblXY() As Double, ByVal dblX As Double, ByVal dblY As Double,
                            ByVal dblZ As Double, ByVal dblShaftAngle As Double, ByVal dblMateAngle As Double, ByVal dblAngle3 As Double,
                            ByVal dblAngle4 As Double, ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double, ByVal sngRotation As Double,
                            ByVal sngEW As Single, ByVal sngNS As Single, ByVal dblScale As Double, ByVal sngTension As Single,
                            ByRef Points() As PointF, ByVal blnAppend As Boolean)
        ' A curve needs at least two x, y pairs; with fewer, nothing is drawn and Points is left
        ' as it was.
        If dblXY Is Nothing OrElse dblXY.Length < 4 Then Exit Sub
        Dim pts As New List(Of PointF)
        ' Stepping to Length - 2 keeps i + 1 in range; an odd trailing value is ignored.
        For i As Integer = 0 To dblXY.Length - 2 Step 2
            Dim x As Double = dblXY(i) + dblX, y As Double = dblXY(i + 1) + dblY
            Dim a As Double = dblMateAngle * DEG2RAD
            ' The offset (dblX, dblY) is added before the mate-angle turn, so the offset turns
            ' with the curve about the origin.
            Dim xr As Double = x * Cos(a) - y * Sin(a), yr As Double = x * Sin(a) + y * Cos(a)
            ' All points share the height dblZ, so the curve is flat before it is tilted about X
            ' by the shaft angle and about Y by dblAngle3.
            Dim t() As Double = Tilt(xr, yr, dblZ, dblShaftAngle, dblAngle3)
            ' sngRotation is passed on unconverted, so it is in radians, unlike the degree angles
            ' above.
            pts.Add(ToScreen(t(0), t(1), t(2), sngRotation, X0, Y0, Z0, sngEW, sngNS, dblScale))
        Next
        ' With blnAppend and an existing array, the new points go after the old ones; otherwise
        ' Points holds only this curve.
        If blnAppend AndAlso Points IsNot Nothing Then
            Dim l As New List(Of PointF)(Points) : l.AddRange(pts) : Points = l.ToArray()
        Else
            Points = pts.ToArray()
        End If
        ' Only this call's points are drawn, as an open curve, even when Points also holds earlier
        ' ones.
        DrawCurvePath(g, myPen, pts.ToArray(), sngTension, False)
    End Sub
#End Region

#Region "Circles"
    ''' <summary>
    ''' Builds the ring of screen points shared by the circle, ring and edge routines. It starts
    ''' from a circle of the given diameter in the XY plane, or an ellipse through dblStretchY. That
    ''' shape is tilted about X then Y in degrees, offset by (x, y, z) and turned by dblRot radians
    ''' about the part's Z axis. Finally it is moved and viewed.
    ''' </summary>
    Private Function CirclePoints(ByVal dblDia As Double, ByVal x As Double, ByVal y As Double, ByVal z As Double,
                                  ByVal dblAboutX As Double, ByVal dblAboutY As Double, ByVal dblStretchY As Double, ByVal intSegments As Integer,
                                  ByVal dblRot As Double, ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double,
                                  ByVal sngEW As Double, ByVal sngNS As Double, ByVal dblScale As Double) As List(Of PointF)
        Dim pts As New List(Of PointF)
        ' Fewer than six segments are raised to six.
        Dim n As Integer = Max(6, intSegments)
        ' The loop stops at n - 1 so the first point is not repeated; DrawPoly's closed mode joins
        ' the last point back to it.
        For k As Integer = 0 To n - 1
            Dim a As Double = 2 * PI * k / n
            Dim t() As Double = Tilt(dblDia / 2 * Cos(a), dblDia / 2 * Sin(a) * dblStretchY, 0, dblAboutX, dblAboutY)
            ' The (x, y) offset is added after the tilt and turned with the circle, so it swings
            ' about the part origin by dblRot; the z offset is not turned.
            Dim xr As Double = (t(0) + x) * Cos(dblRot) - (t(1) + y) * Sin(dblRot)
            Dim yr As Double = (t(0) + x) * Sin(dblRot) + (t(1) + y) * Cos(dblRot)
            ' The turn has already been applied, so ToScreen gets 0.
            pts.Add(ToScreen(xr, yr, t(2) + z, 0, X0, Y0, Z0, sngEW, sngNS, dblScale))
        Next
        Return pts
    End Function

    ''' <summary>Circle of diameter dblDia about (X0, Y0, Z0) in the XY plane, tilted dblAngle degrees about X.</summary>
    Public Sub DrawCircle3d(ByVal g As Graphics, ByVal myPen As Pen, ByVal dblDia As Double, ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double,
                            ByVal dblAngle As Double, ByVal sngEW As Single, ByVal sngNS As Single, ByVal intSegments As Integer,
                            ByVal dblScale As Double, ByVal sngTension As Single, ByVal blnFill As Boolean, ByVal intShade As Integer)
        ' A diameter of zero or below draws nothing.
        If dblDia <= 0 Then Exit Sub
        Dim pts As List(Of PointF) = CirclePoints(dblDia, 0, 0, 0, dblAngle, 0, 1, intSegments, 0, X0, Y0, Z0, sngEW, sngNS, dblScale)
        ' The fill is drawn first so the outline stays on top. Alpha 60 of the pen colour keeps
        ' whatever lies behind it visible.
        If blnFill Or intShade <> 0 Then
            Using b As New SolidBrush(Color.FromArgb(60, myPen.Color))
                g.FillPolygon(b, pts.ToArray())
            End Using
        End If
        ' A tension above 0 makes the outline a smooth curve through the segment points instead of
        ' a polygon.
        DrawPoly(g, myPen, pts, True, sngTension)
    End Sub

    ''' <summary>Small circle (e.g. a pin) at (x, y, z) of a part, turned by dblRot radians and moved.</summary>
    Public Sub DrawCircle3dRev2(ByVal g As Graphics, ByVal myPen As Pen, ByVal dblDia As Double, ByVal x As Double, ByVal y As Double, ByVal z As Double,
                                ByVal dblAboutX As Double, ByVal dblAboutY As Double, ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double,
                                ByVal dblRot As Double, ByVal sngEW As Single, ByVal sngNS As Single, ByVal intSegments As Integer,
                                ByVal dblScale As Double, ByVal sngTension As Single, ByRef Points() As PointF)
        ' There is no diameter check here. Points receives the scaled screen points so the caller
        ' can reuse the outline.
        Dim pts As List(Of PointF) = CirclePoints(dblDia, x, y, z, dblAboutX, dblAboutY, 1, intSegments, dblRot, X0, Y0, Z0, sngEW, sngNS, dblScale)
        Points = pts.ToArray()
        DrawPoly(g, myPen, pts, True, sngTension)
    End Sub

    ''' <summary>
    ''' Transverse section of a pin lying in a helical tooth space: an ellipse whose tangential
    ''' axis is the pin diameter over cos(helix angle), tilted by the shaft angle about X.
    ''' </summary>
    Public Sub DrawEllipse3dRev2(ByVal g As Graphics, ByVal myPen As Pen, ByVal dblDia As Double, ByVal x As Double, ByVal y As Double, ByVal z As Double,
                                 ByVal dblHelixAngle As Double, ByVal dblAboutY As Double, ByVal dblShaftAngle As Double,
                                 ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double, ByVal dblRot As Double,
                                 ByVal sngEW As Single, ByVal sngNS As Single, ByVal intSegments As Integer,
                                 ByVal dblScale As Double, ByVal sngTension As Single, ByRef Points() As PointF)
        Dim pts As New List(Of PointF)
        Dim n As Integer = Max(6, intSegments)
        ' Stretch of the tangential axis: for a helix angle of 30° k2 is 1.1547, so a pin of
        ' diameter 10 gives semi-axes of 5 and 5.77.
        Dim k2 As Double = 1 / Cos(dblHelixAngle * DEG2RAD)
        For k As Integer = 0 To n - 1
            Dim a As Double = 2 * PI * k / n
            ' Only the Y direction is stretched, and before any turn.
            Dim px As Double = x + dblDia / 2 * Cos(a), py As Double = y + dblDia / 2 * Sin(a) * k2
            ' Here the turn by dblRot comes before the tilt, the reverse of CirclePoints, so the
            ' ellipse turns within the gear plane before it is tilted.
            Dim xr As Double = px * Cos(dblRot) - py * Sin(dblRot), yr As Double = px * Sin(dblRot) + py * Cos(dblRot)
            Dim t() As Double = Tilt(xr, yr, z, dblShaftAngle, dblAboutY)
            ' Z0 is passed as 0, so the ellipse is moved by X0 and Y0 only.
            pts.Add(ToScreen(t(0), t(1), t(2), 0, X0, Y0, 0, sngEW, sngNS, dblScale))
        Next
        Points = pts.ToArray()
        DrawPoly(g, myPen, pts, True, sngTension)
    End Sub

    ''' <summary>Circle of a gear whose shaft is tilted (shaft angle about X, cross-shaft angle about Y).</summary>
    Public Sub DrawCircle3dRev3(ByVal g As Graphics, ByVal myPen As Pen, ByVal dblDia As Double, ByVal x As Double, ByVal y As Double, ByVal z As Double,
                                ByVal dblAboutX As Double, ByVal dblShaftAngle As Double, ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double,
                                ByVal dblRot As Double, ByVal dblCrossShaftAngle As Double, ByVal sngEW As Single, ByVal sngNS As Single,
                                ByVal intSegments As Integer, ByVal dblScale As Double, ByVal sngTension As Single, ByRef Points() As PointF)
        If dblDia <= 0 Then Exit Sub
        ' The shaft angle adds to the tilt about X: dblAboutX 90 with a shaft angle of 20 tilts
        ' the circle 110 degrees. The cross-shaft angle is the tilt about Y.
        Dim pts As List(Of PointF) = CirclePoints(dblDia, x, y, z, dblAboutX + dblShaftAngle, dblCrossShaftAngle, 1, intSegments, dblRot, X0, Y0, Z0, sngEW, sngNS, dblScale)
        Points = pts.ToArray()
        DrawPoly(g, myPen, pts, True, sngTension)
    End Sub

    ''' <summary>
    ''' Face of a ring between an inner circle at z1 and an outer one at z2, filled lightly when
    ''' shading is on (intShade not 0).
    ''' </summary>
    Public Sub DrawRingFace3dRev2(ByVal g As Graphics, ByVal myPen As Pen, ByVal dblInner As Double, ByVal dblOuter As Double,
                                  ByVal x As Double, ByVal y As Double, ByVal z1 As Double, ByVal z2 As Double, ByVal blnSecondSide As Boolean,
                                  ByVal dblAboutX As Double, ByVal dblAboutY As Double, ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double,
                                  ByVal sngEW As Single, ByVal sngNS As Single, ByVal intSegments As Integer, ByVal dblScale As Double,
                                  ByVal sngTension As Single, ByVal blnFill As Boolean, ByVal intShade As Integer)
        ' The two circles share centre and tilt but may lie at different heights, z1 for the inner
        ' and z2 for the outer; no turn is applied.
        Dim pIn As List(Of PointF) = CirclePoints(dblInner, x, y, z1, dblAboutX, dblAboutY, 1, intSegments, 0, X0, Y0, Z0, sngEW, sngNS, dblScale)
        Dim pOut As List(Of PointF) = CirclePoints(dblOuter, x, y, z2, dblAboutX, dblAboutY, 1, intSegments, 0, X0, Y0, Z0, sngEW, sngNS, dblScale)
        If blnFill Or intShade <> 0 Then
            ' Alternate fill mode leaves the region inside both polygons unfilled, so the inner
            ' circle cuts a hole. The second side is filled more faintly, alpha 40 against 70.
            Using path As New GraphicsPath(FillMode.Alternate), b As New SolidBrush(Color.FromArgb(IIf(blnSecondSide, 40, 70), myPen.Color))
                path.AddPolygon(pOut.ToArray())
                ' An inner diameter of 0 leaves a solid disc.
                If dblInner > 0 Then path.AddPolygon(pIn.ToArray())
                g.FillPath(b, path)
            End Using
        End If
        ' The outlines are drawn after the fill so they stay visible.
        If dblInner > 0 Then DrawPoly(g, myPen, pIn, True, sngTension)
        DrawPoly(g, myPen, pOut, True, sngTension)
    End Sub

    ''' <summary>
    ''' Outline edges of the frustum between two circles on a common axis (chrAxis): the two
    ''' lines through the points of each circle farthest out across the projected axis.
    ''' </summary>
    Public Sub DrawEdgesBetween2Circles(ByVal g As Graphics, ByVal myPen As Pen, ByVal chrAxis As Char,
                                        ByVal dblDia1 As Double, ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double,
                                        ByVal dblDia2 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Z2 As Double,
                                        ByVal dblRot As Double, ByVal sngEW As Single, ByVal sngNS As Single, ByVal dblScale As Double)
        ' The centres are projected without scale; the scale is applied only when the lines are
        ' drawn.
        Dim c1 As PointF = ViewPoint(X1, Y1, Z1, sngEW, sngNS), c2 As PointF = ViewPoint(X2, Y2, Z2, sngEW, sngNS)
        ' The axis letter picks the circles' normal. For "X" the axis is (1, 0, 0) and the circle
        ' is spanned by u = (0, 1, 0) and v = (0, 0, 1).
        Dim ax() As Double = OnPlane(chrAxis, 0, 0, 1), u() As Double = OnPlane(chrAxis, 1, 0, 0), v() As Double = OnPlane(chrAxis, 0, 1, 0)
        Dim pa As PointF = ViewPoint(ax(0), ax(1), ax(2), sngEW, sngNS)
        Dim pu As PointF = ViewPoint(u(0), u(1), u(2), sngEW, sngNS), pv As PointF = ViewPoint(v(0), v(1), v(2), sngEW, sngNS)
        ' (nx, ny) is perpendicular on screen to the projected axis, the direction across which
        ' the outline edges lie.
        Dim nx As Double = -pa.Y, ny As Double = pa.X
        ' When the axis points straight at the viewer its projection vanishes and the circles show
        ' with no side edges, so nothing is drawn.
        If Sqrt(nx * nx + ny * ny) < 0.000001 Then Exit Sub
        ' A rim point cos t·u + sin t·v projects to cos t·pu + sin t·pv. Its reach along n is cos
        ' t (n·pu) + sin t (n·pv), which is largest at t = Atan2(n·pv, n·pu).
        Dim t As Double = Atan2(nx * pv.X + ny * pv.Y, nx * pu.X + ny * pu.Y)
        ' The two signs give opposite rim points, one edge on each side of the axis.
        For Each s As Integer In {1, -1}
            Dim dx As Double = s * (Cos(t) * pu.X + Sin(t) * pv.X), dy As Double = s * (Cos(t) * pu.Y + Sin(t) * pv.Y)
            ' Both circles use the same rim direction scaled by their own diameter, so each line
            ' joins matching points of the two rims.
            g.DrawLine(myPen, CSng((c1.X + dblDia1 / 2 * dx) * dblScale), CSng((c1.Y + dblDia1 / 2 * dy) * dblScale),
                       CSng((c2.X + dblDia2 / 2 * dx) * dblScale), CSng((c2.Y + dblDia2 / 2 * dy) * dblScale))
        Next
    End Sub

    ''' <summary>Outline edges between two circles given in the part frame and moved by (X0, Y0, Z0).</summary>
    Public Sub DrawCylinderEdgesRev2(ByVal g As Graphics, ByVal myPen As Pen, ByVal chrAxis As Char,
                                     ByVal dblDia1 As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double,
                                     ByVal dblDia2 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double,
                                     ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double, ByVal dblAngle1 As Double, ByVal dblAngle2 As Double,
                                     ByVal sngEW As Single, ByVal sngNS As Single, ByVal dblScale As Double)
        ' The part-frame centres are moved by (X0, Y0, Z0) and passed on with no turn.
        DrawEdgesBetween2Circles(g, myPen, chrAxis, dblDia1, x1 + X0, y1 + Y0, z1 + Z0, dblDia2, x2 + X0, y2 + Y0, z2 + Z0, 0, sngEW, sngNS, dblScale)
    End Sub

    Public Sub DrawCylinderEdges(ByVal g As Graphics, ByVal myPen As Pen, ByVal chrAxis As Char, ByVal dblDia1 As Double, ByVal z1 As Double,
                                 ByVal dblDia2 As Double, ByVal z2 As Double, ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double,
                                 ByVal dblAngle As Double, ByVal sngEW As Single, ByVal sngNS As Single, ByVal dblScale As Double)
        ' The centres lie on the axis at heights z1 and z2; OnPlane maps them so the heights run
        ' along chrAxis.
        Dim a1() As Double = OnPlane(chrAxis, 0, 0, z1), a2() As Double = OnPlane(chrAxis, 0, 0, z2)
        DrawEdgesBetween2Circles(g, myPen, chrAxis, dblDia1, a1(0) + X0, a1(1) + Y0, a1(2) + Z0, dblDia2, a2(0) + X0, a2(1) + Y0, a2(2) + Z0, dblAngle, sngEW, sngNS, dblScale)
    End Sub

    ''' <summary>Cylinder (tube when dblInner is above 0) from z1 to z2 on the axis chrAxis through (X0, Y0, Z0).</summary>
    Public Sub DrawCyclinder3d(ByVal g As Graphics, ByVal dblOuter As Double, ByVal dblInner As Double, ByVal z1 As Double, ByVal z2 As Double,
                               ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double, ByVal myPen As Pen, ByVal chrAxis As Char,
                               ByVal sngEW As Single, ByVal sngNS As Single, ByVal dblScale As Double)
        ' End circles are drawn at both heights for the outer diameter and, when above 0, for the
        ' inner one, so a tube shows four circles.
        For Each d As Double In {dblOuter, dblInner}
            If d > 0 Then
                For Each z As Double In {z1, z2}
                    DrawAxisCircle(g, myPen, chrAxis, d, X0, Y0, Z0, z, sngEW, sngNS, dblScale)
                Next
            End If
        Next
        ' Side edges are drawn for the outer surface only.
        DrawCylinderEdges(g, myPen, chrAxis, dblOuter, z1, dblOuter, z2, X0, Y0, Z0, 0, sngEW, sngNS, dblScale)
    End Sub

    Private Sub DrawAxisCircle(ByVal g As Graphics, ByVal myPen As Pen, ByVal chrAxis As Char, ByVal dblDia As Double,
                               ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double, ByVal dblAt As Double,
                               ByVal sngEW As Single, ByVal sngNS As Single, ByVal dblScale As Double)
        Dim pts As New List(Of PointF)
        ' A fixed 60 segments of 6 degrees each are used, drawn as a straight-edged closed
        ' polygon.
        For k As Integer = 0 To 59
            Dim a As Double = 2 * PI * k / 60
            ' dblAt is the height along the axis; the circle lies in the plane normal to chrAxis.
            Dim p() As Double = OnPlane(chrAxis, dblDia / 2 * Cos(a), dblDia / 2 * Sin(a), dblAt)
            pts.Add(ToScreen(p(0), p(1), p(2), 0, X0, Y0, Z0, sngEW, sngNS, dblScale))
        Next
        DrawPoly(g, myPen, pts, True)
    End Sub
#End Region

End Module
