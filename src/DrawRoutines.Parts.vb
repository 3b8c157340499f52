Imports System.Math

''' <summary>
''' Drawing of whole parts and their features (hubs, bores, bodies, rack, pitch lines, line of
''' action) from the component and its assembly position. Components hold lengths in their own
''' units; the scale passed in (cI) is per inch, so lengths are divided by the part's Inch.
''' </summary>
Partial Public Module DrawRoutines

    Private Function Num(ByVal obj As Object, ByVal strName As String, ByVal dblDefault As Double, ByVal ParamArray args() As Object) As Double
        Try
            Return CDbl(CallByName(obj, strName, CallType.Get, args))
        Catch
            Return dblDefault
        End Try
    End Function

    ''' <summary>
    ''' Upper or lower shade of a colour for a two-colour gradient, by the style's dblGradientFactor
    ''' (-1 to 1): the upper shade goes 70 % of the factor toward white and the lower 50 % toward
    ''' black (0.5 gives 35 % and 25 %); 0 leaves both the colour, and below 0 the upper darkens
    ''' and the lower lightens.
    ''' </summary>
    Public Function GetGradientColor(ByVal myColor As Color, ByVal blnUpper As Boolean) As Color
        Dim dblF As Double = objOptions.Style.dblGradientFactor * If(blnUpper, 0.7, -0.5)
        Dim intTo As Integer = If(dblF > 0, 255, 0)
        dblF = Abs(dblF)
        Return Color.FromArgb(myColor.A, CInt(myColor.R + (intTo - myColor.R) * dblF), CInt(myColor.G + (intTo - myColor.G) * dblF), CInt(myColor.B + (intTo - myColor.B) * dblF))
    End Function

    ''' <summary>X (red), Y (green) and Z (blue) axes of fixed screen length at an assembly point.</summary>
    Public Sub DrawXYZTriad(ByVal g As Graphics, ByVal X As Double, ByVal Y As Double, ByVal Z As Double,
                            ByVal sngEW As Single, ByVal sngNS As Single, ByVal sngLength As Single, ByVal dblScale As Double)
        Dim o As PointF = ViewPoint(X, -Y, Z, sngEW, sngNS)
        o = New PointF(CSng(o.X * dblScale), CSng(o.Y * dblScale))
        Dim axes()() As Double = {New Double() {1, 0, 0}, New Double() {0, -1, 0}, New Double() {0, 0, 1}}
        Dim cols() As Color = {Color.Red, Color.Green, Color.Blue}
        Dim names() As String = {"X", "Y", "Z"}
        Using f As New Font("Arial", 7)
            For i As Integer = 0 To 2
                Dim p As PointF = ViewPoint(axes(i)(0), axes(i)(1), axes(i)(2), sngEW, sngNS)
                Dim e As New PointF(o.X + p.X * sngLength, o.Y + p.Y * sngLength)
                Using pn As New Pen(cols(i), 2 / g.DpiX), b As New SolidBrush(cols(i))
                    g.DrawLine(pn, o, e)
                    g.DrawString(names(i), f, b, e)
                End Using
            Next
        End Using
    End Sub

    ''' <summary>Small cross at a part's centre.</summary>
    Public Sub DrawCenterPoint2DRev2(ByVal g As Graphics, ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double, ByVal dblRot As Double,
                                     ByVal sngEW As Single, ByVal sngNS As Single, ByVal dblScale As Double)
        Dim c As PointF = ToScreen(0, 0, 0, dblRot, X0, Y0, Z0, sngEW, sngNS, dblScale)
        Dim h As Single = 0.05
        Using pn As New Pen(Color.Black, 1 / g.DpiX)
            g.DrawLine(pn, c.X - h, c.Y, c.X + h, c.Y)
            g.DrawLine(pn, c.X, c.Y - h, c.X, c.Y + h)
        End Using
    End Sub

    ''' <summary>
    ''' Bore from z1 to z2 along chrAxis with its chamfer circles and, when intKeyway is not 0, the
    ''' keyway outline (width, height above the bore) at dblKeyAngle radians on each end face.
    ''' </summary>
    Public Sub DrawBoreRev2(ByVal g As Graphics, ByVal myPen As Pen, ByVal chrAxis As Char, ByVal dblBore As Double, ByVal dblChamfer As Double,
                            ByVal z1 As Single, ByVal z2 As Single, ByVal intKeyway As Object, ByVal dblKeyWidth As Double, ByVal dblKeyHeight As Double,
                            ByVal dblKeyAngle As Double, ByVal d1 As Double, ByVal d2 As Double, ByVal d3 As Double, ByVal d4 As Double, ByVal d5 As Double,
                            ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double, ByVal dblShaftAngle As Double, ByVal dblRot As Double,
                            ByVal sngEW As Single, ByVal sngNS As Single, ByVal dblScale As Double)
        If dblBore <= 0 Then Exit Sub
        For Each z As Double In {CDbl(z1), CDbl(z2)}
            DrawAxisCircle(g, myPen, chrAxis, dblBore, X0, Y0, Z0, z, sngEW, sngNS, dblScale)
            If dblChamfer > 0 Then DrawAxisCircle(g, myPen, chrAxis, dblBore + 2 * dblChamfer, X0, Y0, Z0, z, sngEW, sngNS, dblScale)
            If CInt(intKeyway) <> 0 AndAlso dblKeyWidth > 0 Then
                Dim r As Double = dblBore / 2, w As Double = dblKeyWidth / 2
                Dim xb As Double = Sqrt(Max(0, r * r - w * w))
                Dim corners(,) As Double = {{xb, -w}, {r + dblKeyHeight, -w}, {r + dblKeyHeight, w}, {xb, w}}
                Dim pts As New List(Of PointF)
                For k As Integer = 0 To 3
                    Dim a As Double = dblKeyAngle + dblRot
                    Dim u As Double = corners(k, 0) * Cos(a) - corners(k, 1) * Sin(a), v As Double = corners(k, 0) * Sin(a) + corners(k, 1) * Cos(a)
                    Dim p() As Double = OnPlane(chrAxis, u, v, z)
                    pts.Add(ToScreen(p(0), p(1), p(2), 0, X0, Y0, Z0, sngEW, sngNS, dblScale))
                Next
                DrawPoly(g, myPen, pts, False)
            End If
        Next
        DrawCylinderEdges(g, myPen, chrAxis, dblBore, z1, dblBore, z2, X0, Y0, Z0, 0, sngEW, sngNS, dblScale)
    End Sub

    ''' <summary>
    ''' Hubs on both sides of a part (diameter dblHubDiameterSide, projecting dblHubProjectionSide
    ''' beyond half the face width) and the bore through part and hubs.
    ''' </summary>
    Public Sub DrawHub(ByVal g As Graphics, ByVal objPart As Object, ByVal myAP As AssyPosition, ByVal x As Double, ByVal y As Double, ByVal z As Double,
                       ByVal sngEW As Single, ByVal sngNS As Single, ByVal sngScale As Single, ByVal myPen As Pen, ByVal intSide As Integer)
        If objPart Is Nothing OrElse myAP Is Nothing Then Exit Sub
        Dim inch As Double = Num(objPart, "Inch", 1)
        Dim sc As Double = sngScale / inch
        Dim X0 As Double = myAP.dblX + x, Y0 As Double = -myAP.dblY + y, Z0 As Double = myAP.dblZ + z
        Dim halfF As Double = Num(objPart, "dblFaceWidth", 0) / 2
        Dim zTop As Double = halfF, zBot As Double = -halfF
        For s As Short = 1 To 2
            If intSide <> 0 AndAlso intSide <> s Then Continue For
            Dim dh As Double = Num(objPart, "dblHubDiameterSide", 0, s)
            Dim lh As Double = Num(objPart, "dblHubProjectionSide", 0, s)
            If dh > 0 AndAlso lh > 0 Then
                Dim z1 As Double = IIf(s = 1, halfF, -halfF), z2 As Double = IIf(s = 1, halfF + lh, -halfF - lh)
                DrawCyclinder3d(g, dh, 0, z1, z2, X0, Y0, Z0, myPen, "Z"c, sngEW, sngNS, sc)
                If s = 1 Then zTop = z2 Else zBot = z2
            End If
        Next
        Dim dBore As Double = Num(objPart, "dblBore", 0, objPart)
        If dBore > 0 Then DrawCyclinder3d(g, dBore, 0, zBot, zTop, X0, Y0, Z0, myPen, "Z"c, sngEW, sngNS, sc)
    End Sub

    ''' <summary>Body of a timing belt pulley: root cylinder over the face width and the flanges.</summary>
    Public Sub DrawBaseRevolve(ByVal GB As GearBelt, ByVal myAP As AssyPosition, ByVal G As Graphics, ByVal myPen As Pen,
                               ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        Dim sc As Double = Scale / GB.Inch
        Dim X0 As Double = myAP.dblX, Y0 As Double = -myAP.dblY, Z0 As Double = myAP.dblZ
        Dim halfF As Double = GB.dblFaceWidth / 2
        Dim dRoot As Double = Num(GB, "dblMinorDiameter", GB.dblBlankOD * 0.95)
        DrawCyclinder3d(G, dRoot, 0, -halfF, halfF, X0, Y0, Z0, myPen, "Z"c, sngEW, sngNS, sc)
        Dim dFl As Double = Num(GB, "dblFlangeOD", 0), tFl As Double = Num(GB, "dblFlangeThickness", 0)
        If dFl > GB.dblBlankOD AndAlso tFl > 0 Then
            DrawCyclinder3d(G, dFl, 0, halfF, halfF + tFl, X0, Y0, Z0, myPen, "Z"c, sngEW, sngNS, sc)
            DrawCyclinder3d(G, dFl, 0, -halfF, -halfF - tFl, X0, Y0, Z0, myPen, "Z"c, sngEW, sngNS, sc)
        End If
    End Sub

    ''' <summary>
    ''' Teeth of an external spur: the space outline myDB is stepped round the gear (with the mate
    ''' angle and half the backlash), tooth tops join neighbouring spaces, and the pitch and base
    ''' circles are added. Points is the caller's buffer, one entry per myDB pair.
    ''' </summary>
    Public Sub DrawSpurExternalTeeth(ByVal g As Graphics, ByVal objGear As Object, ByVal myAP As AssyPosition, ByVal myPen As Pen,
                                     ByRef Points() As PointF, ByVal myDB() As Double, ByVal x3 As Single, ByVal y3 As Single, ByVal intZ As Single,
                                     ByVal chrPlane As Char, ByVal sngEW As Single, ByVal sngNS As Single, ByVal sngScale As Single)
        If myDB Is Nothing OrElse myDB.Length < 4 Then Exit Sub
        Dim N As Integer = objGear.intNumberOfTeeth
        If N <= 0 Then Exit Sub
        Dim inch As Double = objGear.Inch, sc As Double = sngScale / inch
        Dim n2 As Integer = myDB.Length \ 2
        If Points Is Nothing OrElse Points.Length <> n2 Then ReDim Points(n2 - 1)
        Dim dblBacklash As Double = Num(objGear, "dblBacklash", 0)
        Dim offs As Double = IIf(objGear.dblPitchDiameter > 0, dblBacklash / 2 / (objGear.dblPitchDiameter / 2), 0) * myAP.intBackLashDirection
        Dim prevFirstX, prevFirstY, firstLastX, firstLastY As Double
        For idx As Integer = 0 To N - 1
            Dim A As Double = idx / N * 2 * PI + myAP.sngMateCompensateAngle + offs
            Dim fx, fy, lx, ly As Double
            For i As Integer = 0 To n2 - 1
                Dim X As Double = myDB(2 * i) * Cos(A) + myDB(2 * i + 1) * Sin(A)
                Dim Y As Double = -(myDB(2 * i) * Sin(A) - myDB(2 * i + 1) * Cos(A))
                If i = 0 Then fx = X : fy = Y
                If i = n2 - 1 Then lx = X : ly = Y
                Points(i) = ToScreen(X, Y, 0, 0, x3, y3, intZ, sngEW, sngNS, sc)
            Next
            g.DrawCurve(myPen, Points, 0, n2 - 1, 0)
            If idx = 0 Then
                firstLastX = lx : firstLastY = ly
            Else
                DrawArc3dByCSE(g, myPen, chrPlane, lx + x3, ly + y3, prevFirstX + x3, prevFirstY + y3, x3, y3, 0, 0, intZ, sngEW, sngNS, 0, 5, sc, 1)
            End If
            prevFirstX = fx : prevFirstY = fy
        Next
        DrawArc3dByCSE(g, myPen, chrPlane, firstLastX + x3, firstLastY + y3, prevFirstX + x3, prevFirstY + y3, x3, y3, 0, 0, intZ, sngEW, sngNS, 0, 5, sc, 1)
        Using pPitch As New Pen(Color.FromArgb(120, Color.Gray), 1 / g.DpiX)
            pPitch.DashStyle = Drawing2D.DashStyle.Dash
            DrawCircle3d(g, pPitch, objGear.dblPitchDiameter, x3, y3, intZ, 0, sngEW, sngNS, 60, sc, 0.25, False, 0)
            pPitch.DashStyle = Drawing2D.DashStyle.DashDot
            DrawCircle3d(g, pPitch, Num(objGear, "dblBaseDiameter", 0), x3, y3, intZ, 0, sngEW, sngNS, 60, sc, 0.25, False, 0)
        End Using
    End Sub

    ''' <summary>Body of a gear: the given diameters on both faces (z = +-F/2) and the outline edges of the first.</summary>
    Private Sub DrawBody(ByVal g As Graphics, ByVal objGear As Object, ByVal myAP As AssyPosition, ByVal myPen As Pen, ByVal chrAxis As Char,
                         ByVal sngEW As Single, ByVal sngNS As Single, ByVal sngScale As Single, ByVal ParamArray dblDiameters() As Double)
        Dim sc As Double = sngScale / Num(objGear, "Inch", 1)
        Dim halfF As Double = Num(objGear, "dblFaceWidth", 0) / 2
        Dim X0 As Double = myAP.dblX, Y0 As Double = -myAP.dblY, Z0 As Double = myAP.dblZ
        For Each d As Double In dblDiameters
            If d > 0 Then
                DrawAxisCircle(g, myPen, chrAxis, d, X0, Y0, Z0, halfF, sngEW, sngNS, sc)
                DrawAxisCircle(g, myPen, chrAxis, d, X0, Y0, Z0, -halfF, sngEW, sngNS, sc)
            End If
        Next
        If dblDiameters.Length > 0 AndAlso dblDiameters(0) > 0 Then
            DrawCylinderEdges(g, myPen, chrAxis, dblDiameters(0), -halfF, dblDiameters(0), halfF, X0, Y0, Z0, 0, sngEW, sngNS, sc)
        End If
    End Sub

    ''' <summary>Body of an internal or face gear: major and minor circles on both faces.</summary>
    Public Sub DrawSpurCyclinder3d(ByVal g As Graphics, ByVal objGear As Object, ByVal myAP As AssyPosition, ByVal myPen As Pen, ByVal myPen2 As Pen,
                                   ByVal chrAxis As Char, ByVal sngEW As Single, ByVal sngNS As Single, ByVal sngScale As Single)
        DrawBody(g, objGear, myAP, myPen, chrAxis, sngEW, sngNS, sngScale, Max(CDbl(objGear.dblMajorDiameter), CDbl(objGear.dblMinorDiameter)), Min(CDbl(objGear.dblMajorDiameter), CDbl(objGear.dblMinorDiameter)))
    End Sub

    ''' <summary>Body of an external spur: outside circles on both faces with their edges, and the root circles.</summary>
    Public Sub DrawSpurCyclinder3dRev1(ByVal g As Graphics, ByVal objGear As Object, ByVal myAP As AssyPosition, ByVal myPen As Pen, ByVal myPen2 As Pen,
                                       ByVal chrAxis As Char, ByVal sngEW As Single, ByVal sngNS As Single, ByVal sngScale As Single)
        DrawBody(g, objGear, myAP, myPen, chrAxis, sngEW, sngNS, sngScale, CDbl(objGear.dblMajorDiameter), CDbl(objGear.dblMinorDiameter))
    End Sub

    Public Sub DrawExtSplineCyclinder3d(ByVal g As Graphics, ByVal objSpline As Object, ByVal myAP As AssyPosition, ByVal myPen As Pen, ByVal myPen2 As Pen,
                                        ByVal chrAxis As Char, ByVal sngEW As Single, ByVal sngNS As Single, ByVal sngScale As Single)
        DrawBody(g, objSpline, myAP, myPen, chrAxis, sngEW, sngNS, sngScale, CDbl(objSpline.dblMajorDiameter), Num(objSpline, "dblMinorDiameter", 0))
    End Sub

    ''' <summary>Internal spline: its minor (tip) circles and the blank around it.</summary>
    Public Sub DrawIntSplineCyclinder3d(ByVal g As Graphics, ByVal objSpline As Object, ByVal myAP As AssyPosition, ByVal myPen As Pen, ByVal myPen2 As Pen,
                                        ByVal chrAxis As Char, ByVal sngEW As Single, ByVal sngNS As Single, ByVal sngScale As Single)
        Dim dMajor As Double = Num(objSpline, "dblMajorDiameter", 0)
        DrawBody(g, objSpline, myAP, myPen, chrAxis, sngEW, sngNS, sngScale, Num(objSpline, "dblBlankOD", dMajor * 1.25), Num(objSpline, "dblMinorDiameter", 0))
    End Sub

    ''' <summary>
    ''' Pitch lines of a spline or gear along its axis from dblZ2 to dblZ1, one per tooth,
    ''' leaning by the helix angle in the given hand, with the pitch circles at both ends when
    ''' blnCircles is set (only the two outline lines when blnEdgesOnly).
    ''' </summary>
    Public Sub DrawPitchLines(ByVal g As Graphics, ByVal myPen As Pen, ByVal dblDia As Double, ByVal dblZ1 As Double, ByVal dblZ2 As Double,
                              ByVal sngEW As Single, ByVal sngNS As Single, ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double,
                              ByVal dblHelixAngle As Double, ByVal Hand As HelixDirection, ByVal intTeeth As Integer, ByVal dblRot As Double,
                              ByVal blnCircles As Boolean, ByVal blnEdgesOnly As Boolean, ByVal dblScale As Double)
        If dblDia <= 0 Then Exit Sub
        Dim r As Double = dblDia / 2
        If blnCircles Then
            DrawAxisCircle(g, myPen, "Z"c, dblDia, X0, Y0, Z0, dblZ1, sngEW, sngNS, dblScale)
            DrawAxisCircle(g, myPen, "Z"c, dblDia, X0, Y0, Z0, dblZ2, sngEW, sngNS, dblScale)
        End If
        If blnEdgesOnly Or intTeeth <= 0 Then
            DrawCylinderEdges(g, myPen, "Z"c, dblDia, dblZ1, dblDia, dblZ2, X0, Y0, Z0, 0, sngEW, sngNS, dblScale)
            Exit Sub
        End If
        Dim twist As Double = (dblZ1 - dblZ2) * Tan(dblHelixAngle * DEG2RAD) / r
        If Hand = HelixDirection.Left_Hand Then twist = -twist
        For k As Integer = 0 To intTeeth - 1
            Dim a As Double = 2 * PI * k / intTeeth + dblRot
            g.DrawLine(myPen, ToScreen(r * Cos(a), r * Sin(a), dblZ2, 0, X0, Y0, Z0, sngEW, sngNS, dblScale),
                       ToScreen(r * Cos(a + twist), r * Sin(a + twist), dblZ1, 0, X0, Y0, Z0, sngEW, sngNS, dblScale))
        Next
    End Sub

    ''' <summary>
    ''' Body of a rack: the box from dblXBack (back) to dblXTip (tips) across the teeth, dblLength
    ''' long from dblYStart, between the faces dblZ1 and dblZ2, turned by the mate angle (degrees)
    ''' and placed at (X0, Y0, Z0), with a tip line per tooth leaning by the helix angle.
    ''' </summary>
    Public Sub DrawRack3dRev2(ByVal g As Graphics, ByVal myPen As Pen, ByVal myPen2 As Pen, ByVal chrPlane As Char, ByVal dblZ1 As Double, ByVal dblZ2 As Double,
                              ByVal dblXBack As Double, ByVal dblLength As Double, ByVal dblXTip As Double, ByVal dblYStart As Double, ByVal dblZ As Double,
                              ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double, ByVal sngEW As Single, ByVal sngNS As Single,
                              ByVal intTeeth As Integer, ByVal dblPitchLine As Double, ByVal dblCirclePitch As Double, ByVal dblHelixAngle As Double,
                              ByVal Hand As HelixDirection, ByVal sngMateAngle As Single, ByVal dblScale As Double)
        Dim rot As Double = sngMateAngle * DEG2RAD
        ' dblXTip is the tip line from the pitch line, dblXBack the whole height up to the back.
        Dim xT As Double = dblPitchLine + dblXTip, xB As Double = xT + dblXBack
        Dim y1 As Double = dblYStart, y2 As Double = dblYStart + dblLength
        Dim corners()() As Double = {New Double() {xB, y1}, New Double() {xB, y2}, New Double() {xT, y2}, New Double() {xT, y1}}
        ' Outline on both faces and the four corner edges across the face width.
        For Each zf As Double In {dblZ1, dblZ2}
            Dim pts As New List(Of PointF)
            For Each c As Double() In corners
                pts.Add(ToScreen(c(0), c(1), zf, rot, X0, Y0, Z0, sngEW, sngNS, dblScale))
            Next
            DrawPoly(g, myPen, pts, True)
        Next
        For Each c As Double() In corners
            g.DrawLine(myPen2, ToScreen(c(0), c(1), dblZ1, rot, X0, Y0, Z0, sngEW, sngNS, dblScale), ToScreen(c(0), c(1), dblZ2, rot, X0, Y0, Z0, sngEW, sngNS, dblScale))
        Next
        Dim lean As Double = (dblZ1 - dblZ2) * Tan(dblHelixAngle * DEG2RAD) / 2
        If Hand = HelixDirection.Left_Hand Then lean = -lean
        For k As Integer = 0 To intTeeth - 1
            Dim yc As Double = dblYStart + (k + 0.5) * dblCirclePitch
            g.DrawLine(myPen2, ToScreen(xT, yc - lean, dblZ2, rot, X0, Y0, Z0, sngEW, sngNS, dblScale),
                       ToScreen(xT, yc + lean, dblZ1, rot, X0, Y0, Z0, sngEW, sngNS, dblScale))
        Next
    End Sub

    ''' <summary>
    ''' Line of action of a spur meshing with its parent spur: the common tangent of the two base
    ''' circles through the pitch point (light), and on it the path of contact between the two tip
    ''' circles (red). Returns the working pressure angle (radians) in a0, the directions of the
    ''' tangent points from each centre in a1 and a2, and the length of the path of contact (part
    ''' units) in Radius. Nothing is drawn for other pairs.
    ''' </summary>
    Public Sub DrawLineOfAction(ByVal g As Graphics, ByVal myAP As AssyPosition, ByVal sngEW As Single, ByVal sngNS As Single, ByVal sngScale As Single,
                                ByVal blnPlanet As Boolean, ByRef a0 As Single, ByRef a1 As Single, ByRef a2 As Single, ByRef Radius As Single)
        Dim ap1 As AssyPosition = myAP.objParentAssyPosition
        If ap1 Is Nothing Then Exit Sub
        Dim g1 As Object = ap1.objComponent, g2 As Object = myAP.objComponent
        If Not (TypeOf g1 Is Spur AndAlso TypeOf g2 Is Spur) Then Exit Sub
        If CType(g1, Spur).External_Internal_Rack = Spur.ExternalInternalRack.Internal OrElse CType(g2, Spur).External_Internal_Rack = Spur.ExternalInternalRack.Internal Then Exit Sub
        If CType(g1, Spur).External_Internal_Rack = Spur.ExternalInternalRack.Rack OrElse CType(g2, Spur).External_Internal_Rack = Spur.ExternalInternalRack.Rack Then Exit Sub
        Dim in2 As Double = g2.Inch
        ' Everything in gear 2's units.
        Dim k1 As Double = in2 / g1.Inch
        Dim x1 As Double = ap1.dblX * k1, y1 As Double = -ap1.dblY * k1, x2 As Double = myAP.dblX, y2 As Double = -myAP.dblY
        Dim rb1 As Double = g1.dblBaseDiameter / 2 * k1, rb2 As Double = g2.dblBaseDiameter / 2
        Dim ra1 As Double = g1.dblMajorDiameter / 2 * k1, ra2 As Double = g2.dblMajorDiameter / 2
        Dim a As Double = Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2)
        If a <= rb1 + rb2 Then Exit Sub
        Dim ux As Double = (x2 - x1) / a, uy As Double = (y2 - y1) / a, nx As Double = -uy, ny As Double = ux
        Dim aw As Double = Acos((rb1 + rb2) / a)
        Dim t1x As Double = x1 + rb1 * (Cos(aw) * ux + Sin(aw) * nx), t1y As Double = y1 + rb1 * (Cos(aw) * uy + Sin(aw) * ny)
        Dim t2x As Double = x2 - rb2 * (Cos(aw) * ux + Sin(aw) * nx), t2y As Double = y2 - rb2 * (Cos(aw) * uy + Sin(aw) * ny)
        Dim L As Double = Sqrt((t2x - t1x) ^ 2 + (t2y - t1y) ^ 2)
        Dim dx As Double = (t2x - t1x) / L, dy As Double = (t2y - t1y) / L
        Dim s1 As Double = Sqrt(Max(0, ra1 * ra1 - rb1 * rb1)), s2 As Double = Sqrt(Max(0, ra2 * ra2 - rb2 * rb2))
        ' Contact runs from where gear 2's tip circle cuts the line to where gear 1's does.
        Dim pAx As Double = t2x - dx * Min(s2, L), pAy As Double = t2y - dy * Min(s2, L)
        Dim pBx As Double = t1x + dx * Min(s1, L), pBy As Double = t1y + dy * Min(s1, L)
        a0 = CSng(aw)
        a1 = CSng(Atan2(t1y - y1, t1x - x1))
        a2 = CSng(Atan2(t2y - y2, t2x - x2))
        Radius = CSng(Max(0, s1 + s2 - L))
        Dim sc As Double = sngScale / in2, z As Double = myAP.dblZ
        Using pLine As New Pen(Color.FromArgb(90, Color.Green), 1 / g.DpiX), pPath As New Pen(Color.Red, 2 / g.DpiX)
            g.DrawLine(pLine, ToScreen(t1x, t1y, 0, 0, 0, 0, z, sngEW, sngNS, sc), ToScreen(t2x, t2y, 0, 0, 0, 0, z, sngEW, sngNS, sc))
            If Radius > 0 Then g.DrawLine(pPath, ToScreen(pAx, pAy, 0, 0, 0, 0, z, sngEW, sngNS, sc), ToScreen(pBx, pBy, 0, 0, 0, 0, z, sngEW, sngNS, sc))
        End Using
    End Sub

End Module
