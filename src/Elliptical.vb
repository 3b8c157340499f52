' Models an elliptical gear with one or two lobes. CalculateXY samples a polar pitch curve into
' parallel arrays of points, cumulative arc lengths and tangent angles, and every other
' calculation reads those arrays. Moving the samples along their normals gives the root and
' outside curves. Tooth flanks are the envelope of straight rack flanks rolled along the pitch
' curve, with a circular fillet added at each root. Recalculate must run after any shape change:
' it refreshes the cached curves and rebuilds the flank list that DrawElliptical mirrors on
' screen, while the entity collections turn the same flanks into closed sketch profiles that
' PartCAD packs into part features.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

''' <summary>
''' Fields marked NonSerialized come back empty after deserialization. Recalculate recreates the
''' flank collection when it finds it missing, and the entity collection getters build new
''' collections on every read, so neither needs to be persisted.
''' </summary>
<Serializable()>
<TypeConverter(GetType(OrderedPropertyGrid.PropertySorter))>
<DefaultProperty("Gear_Standard")>
Public Class Elliptical
    Inherits Materials

    ''' <summary>
    ''' Only the name and a bore of 1.0 are set. The sample arrays stay at zero until CalculateXY or
    ''' Recalculate runs, so curve and flank results before then do not describe a gear.
    ''' </summary>
    Public Sub New(Name As String)
        strName = Name
        dblBore(Me) = 1.0
    End Sub

    ''' <summary>
    ''' Works on the objEllipticalGear object rather than Me. Its pitch samples are recomputed, the
    ''' leading flank of tooth 2 is generated with no addendum widening and the result is dropped,
    ''' and then the screen picture box is asked to repaint.
    ''' </summary>
    Public Sub Refresh()

        objEllipticalGear.CalculateXY()
        objEllipticalGear.GetSplineLeading(2, 0)

        frmGearTrax.picScreen.Refresh()

    End Sub

    ''' <summary>
    ''' Drawing is handed to objEllipticalGear, which is also passed as the gear to draw, so the
    ''' geometry shown comes from that object and not necessarily from this instance.
    ''' </summary>
    Public Sub DrawEllipticalSet(ByVal myAP As AssyPosition, ByVal G As Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Scale As Single)

        objEllipticalGear.DrawElliptical(objEllipticalGear, myAP, G, myPen, sngEW, sngNS, Scale)

    End Sub

#Region "3/19/2007 TEETH"

#Region "Teeth"

    ''' <summary>
    ''' Resolution of the pitch sampling: 720 steps around a full turn. Each sample array below
    ''' therefore holds 721 entries, because VB array bounds are inclusive, and the last sample
    ''' lands back on the first. Most curve, crossing and entity code passes this constant, or a
    ''' divisor of it, as its point count.
    ''' </summary>
    <NonSerialized()>
    Const m_intPointsMMcurves As Short = 720
    ''' <summary>
    ''' The stored count is normalised whenever intNumberOfTeeth is read. The default of 30 already
    ''' suits two lobes (30 is even and 15 is odd), while with one lobe it reads as 31.
    ''' </summary>
    Dim m_intNumberOfTeeth As Short = 30  'actual number of teeth in circumferance, PER LOBE
    ''' <summary>
    ''' Sampling count read through intPoints. The four arrays below are sized from it once, at
    ''' construction, and later changes to intPoints do not resize them.
    ''' </summary>
    Dim m_intPoints As Short = m_intPointsMMcurves
    ''' <summary>
    ''' Pitch samples written by CalculateXY: the X and Y coordinates, the chord length accumulated
    ''' from sample 0, and the tangent direction in radians, all indexed 0 to 720.
    ''' </summary>
    Dim m_dblX(m_intPoints) As Double
    Dim m_dblY(m_intPoints) As Double
    Dim m_dblLengthSoFar(m_intPoints) As Double
    Dim m_dblAngle(m_intPoints) As Double

    'Following define the ellipitical shape
    Dim m_dblA As Double = 2.0      'Big radius when there is two lobes
    ''' <summary>
    ''' dblA is the pitch radius on the +x axis. With two lobes dblB is the radius on the y axis;
    ''' with one lobe the curve reaches x = -dblB on the far side (see GetPitchCurve).
    ''' </summary>
    Dim m_dblB As Double = 1.0      'Big radius when there is two lobes
    ''' <summary>
    ''' The coefficients are divided by the diametral pitch and scaled by Inch to give addendum and
    ''' dedendum. With the defaults, 1 / 10 gives an addendum of 0.1 and (1 + 0.335) / 10 a dedendum
    ''' of 0.1335, both times Inch.
    ''' </summary>
    Dim m_dblCoefficientAddendum As Double = 1
    Dim m_dblCoefficientClearance As Double = 0.335
    Dim m_dblThickness As Double = 0.5
    Dim m_dblDiametralPitch As Double = 10.0
    ''' <summary>
    ''' Kept in degrees and converted to radians at each use; the setter accepts only 10 to 45.
    ''' </summary>
    Dim m_dblPressureAngle As Double = 20
    ''' <summary>
    ''' Defaults to 0. Each rack flank is moved by a quarter of the backlash, the leading and
    ''' trailing flanks in opposite directions.
    ''' </summary>
    Dim m_dblBacklash As Double

    ''' <summary>
    ''' Creation choice stored and returned by Create_in_CAD; setting it does not trigger a
    ''' recalculation.
    ''' </summary>
    Dim m_enmCreate As EllipticalCreation

    Public Annotation As New AnnotationElliptical

    ''' <summary>
    ''' Only the setters of the entity collection properties write here; their getters build fresh
    ''' collections and never read it.
    ''' </summary>
    <NonSerialized()>
    Private m_colBaseEntities As Collection

    ''' <summary>
    ''' General-purpose slots: m_intStream(0) holds the lobe count and m_strStream2 the notes text.
    ''' No other slot is read in this class.
    ''' </summary>
    Dim m_intStream(10) As Integer
    Dim m_dblStream(10) As Double
    Dim m_blnStream(10) As Double
    Dim m_strStream0, m_strStream1, m_strStream2, m_strStream3, m_strStream4 As String
    Dim m_strStream5, m_strStream6, m_strStream7, m_strStream8, m_strStream9 As String

    ''' <summary>
    ''' Flank splines produced by Recalculate and walked by DrawElliptical. With two lobes they
    ''' cover about one quadrant of the gear and with one lobe about one half; drawing mirrors them
    ''' into the rest.
    ''' </summary>
    <NonSerialized()>
    Private m_colTeeth As New Collection

    Private Property colTeeth As Collection
        Get
            Return m_colTeeth
        End Get
        Set(Value As Collection)
            m_colTeeth = Value
        End Set
    End Property

    ''' <summary>
    ''' Order matters. The pitch samples are refreshed first, because the curve caches and every
    ''' flank read them. The three curve caches are then rebuilt at full resolution before any flank
    ''' is generated, since the flank code tests against the cached outside curve. Sampling is done
    ''' on objEllipticalGear, while the curves and flanks here read this instance's arrays.
    ''' </summary>
    Public Sub Recalculate()

        objEllipticalGear.CalculateXY()

        GetPitchCurve(m_intPointsMMcurves, True)
        GetMajorCurve(m_intPointsMMcurves, True, 0)
        GetMinorCurve(m_intPointsMMcurves, True)

        ' The collection is missing after deserialization, so it is recreated rather than cleared.
        If colTeeth Is Nothing Then
            colTeeth = New Collection
        Else
            colTeeth.Clear()
        End If

        If intLobes = 2 Then
            ' Two lobes: teeth N/2 through N/2 + (N - 2)/4 are generated. For N = 30 that is teeth
            ' 15 to 22. Tooth 15 contributes only its trailing flank and teeth 16 to 22 contribute
            ' both flanks, 15 flanks in all. The intNumberOfTeeth rule (N even, N/2 odd)
            ' guarantees that (N - 2)/4 is a whole number.
            For ii As Short = CShort(intNumberOfTeeth / 2 + 0) To CShort(intNumberOfTeeth / 2 + (intNumberOfTeeth - 2) / 4)
                If ii <> intNumberOfTeeth / 2 Then
                    'add the spline at the back of the tooth (and add leading spline to previous point) unless first tooth (when you create two splines)
                    Dim myFlank As New Flank
                    ' A factor of 0.21005 widens the rack tip and the outside-radius cut-off used
                    ' for the flank by about 21% of the addendum.
                    myFlank.dblFlank = GetSplineLeading(ii, 0.21005)
                    colTeeth.Add(myFlank)
                End If

                'add the spline at the front of the tooth (and add the trailing spline for this point)
                Dim myFlank2 As New Flank
                myFlank2.dblFlank = GetSplineTrailing(ii, 0.21005)
                colTeeth.Add(myFlank2)
            Next
        Else
            ' One lobe: teeth (N + 1)/2 through N are generated. For N = 31 that is teeth 16 to
            ' 31. Each tooth gives a leading flank and every tooth but 31 gives a trailing one, 31
            ' flanks in all.
            For ii As Short = CShort((intNumberOfTeeth + 1) / 2) To CShort(intNumberOfTeeth)
                'add the spline at the back of the tooth (and add leading spline to previous point) unless first tooth (when you create two splines)
                Dim myFlank As New Flank
                myFlank.dblFlank = GetSplineLeading(ii, 0.21005)
                colTeeth.Add(myFlank)

                'add the spline at the front of the tooth (and add the trailing spline for this point)
                If ii <> intNumberOfTeeth Then
                    Dim myFlank2 As New Flank
                    myFlank2.dblFlank = GetSplineTrailing(ii, 0.21005)
                    colTeeth.Add(myFlank2)
                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Draws the pitch, root and outside curves, the face outlines when the view is tilted, the
    ''' centre mark, the bore and all tooth flanks through DrawRoutines. Everything is shifted along
    ''' x by myAP.dblX and turned by myAP.sngMateCompensateAngle. The root and outside curves and
    ''' the flanks come from what Recalculate left cached, so it must have run first.
    ''' </summary>
    Public Sub DrawElliptical(ByVal CS As Elliptical, ByVal myAP As AssyPosition, ByVal G As Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Scale As Single)
        Dim ptsDummy() As PointF = Nothing

        ' Draw the minor, major, pitch splines
        '-------------------------------------

        Dim Fctr As Single = CSng(Inch)

        ' Both points stay at their default (0, 0), so the splines are drawn with no extra start
        ' offset.
        Dim StartPoint As PointF
        Dim EndPoint As PointF

        ' Pen for the pitch curve: the configured colour with an alpha taken from the intensity
        ' setting, and the dash pattern below. Its width of 1/DpiX makes it one device pixel wide
        ' when the Graphics works in inches.
        Dim p As New System.Drawing.Pen(System.Drawing.Color.FromArgb(Default1.objOptions.Style.Color_Pitch_Line_Intensity.GetHashCode, Default1.objOptions.Style.Color_Pitch_Line), 1.0F / G.DpiX)
        Dim DashValues() As Single = {8, 4, 2, 4} ' 8 pixels line, 4 pixels space, 2 pixels line, 4 pixels space
        p.DashPattern = DashValues

        ' Pen for the root curve: light grey, with the same width and dash pattern.
        Dim p2 As New System.Drawing.Pen(System.Drawing.Color.LightGray, 1.0F / G.DpiX)
        p2.DashPattern = DashValues

        ' The pitch curve is recomputed here at 180 points (2° steps). This resizes
        ' GetPitchCurve's cache, and the next call at a different count rebuilds it again.
        DrawRoutines.DrawSpline2D(G, p, GetPitchCurve(180, True), StartPoint.X, StartPoint.Y, 0, 0, 0, 0, 0, _
        myAP.dblX, 0, 0, myAP.sngMateCompensateAngle * CSng(1), _
        sngEW, sngNS, Scale / Fctr, 0.25, ptsDummy, False)

        ' The root curve comes from the cache left by Recalculate; with Recalc False the point
        ' count passed here is ignored.
        DrawRoutines.DrawSpline2D(G, p2, GetMinorCurve(720, False), StartPoint.X, StartPoint.Y, 0, 0, 0, 0, 0, _
        myAP.dblX, 0, 0, myAP.sngMateCompensateAngle * CSng(1), _
        sngEW, sngNS, Scale / Fctr, 0.25, ptsDummy, False)
        ' Only the pens created here are disposed; myPen belongs to the caller.
        p.Dispose()
        p2.Dispose()

        ' Outside curve, drawn with the caller's pen from whatever GetMajorCurve last cached.
        DrawRoutines.DrawSpline2D(G, myPen, GetMajorCurve(720, False, 0), StartPoint.X, StartPoint.Y, 0, 0, 0, 0, 0, _
        myAP.dblX, 0, 0, myAP.sngMateCompensateAngle * CSng(1), _
        sngEW, sngNS, Scale / Fctr, 0.25, ptsDummy, False)

        'Draw the thickness of the elliptical gear viewed if viewed on a angle

        If sngEW <> 0 And sngEW <> 180 Or sngNS <> 0 Then

            ' And binds tighter than Or, so the face outlines are drawn when sngEW is neither 0
            ' nor 180, or whenever sngNS is non-zero. A view with sngEW = 180 and sngNS = 0 skips
            ' them. The outside curve is drawn twice, offset by plus and minus half the thickness.
            DrawRoutines.DrawSpline2D(G, myPen, GetMajorCurve(720, False, 0), StartPoint.X, StartPoint.Y, dblThickness / 2, 0, 0, 0, 0, _
            myAP.dblX, 0, 0, myAP.sngMateCompensateAngle * CSng(1), _
            sngEW, sngNS, Scale / Fctr, 0.25, ptsDummy, False)

            DrawRoutines.DrawSpline2D(G, myPen, GetMajorCurve(720, False, 0), StartPoint.X, StartPoint.Y, -dblThickness / 2, 0, 0, 0, 0, _
            myAP.dblX, 0, 0, myAP.sngMateCompensateAngle * CSng(1), _
            sngEW, sngNS, Scale / Fctr, 0.25, ptsDummy, False)
        End If
        'Draw center point
        DrawRoutines.DrawCenterPoint2DRev2(G, myAP.dblX, 0, 0, 0, sngEW, sngNS, Scale / Inch)

        'Draw boltcircle

        DrawRoutines.DrawBoreRev2(G, myPen, "X"c, dblBore(Me), dblBoreChamfer, _
                 CSng(-dblmidPlane), CSng(dblmidPlane), Keyway, dblKeyWidth(Keyway, dblBore(Me), Inch), dblKeyHeight(Keyway, dblBore(Me), Inch), myAP.sngMateCompensateAngle, 0, 0, 0, 0, 0, myAP.dblX, 0, myAP.dblZ, 0, myAP.sngMateCompensateAngle, sngEW, sngNS, Scale / Fctr)

        '///// Draw the teeth curves
        '----------------------------

        If intLobes = 2 Then
            ' Each flank is drawn four times, with signs flipped between passes. The flips act on
            ' the array obtained from F.dblFlank. When that is the stored array itself the flips
            ' build on one another, so the passes give (x, y), (-x, y), (-x, -y) and (x, -y), one
            ' per quadrant. The stored flank is then left with y negated, which yields the same
            ' four copies on the next draw.
            For Each F As Flank In m_colTeeth
                Dim flankXY() As Double

                For ii As Short = 1 To 4

                    'for each point in the spline
                    flankXY = F.dblFlank


                    ' Even indices hold x and odd indices hold y, as in every point array in this
                    ' class.
                    If ii = 2 Then
                        'mirror about z to create two lobes
                        For jj As Short = 0 To flankXY.Length - 1 Step 2
                            'mirror about x to create two lobes
                            flankXY(jj) = CDbl(-flankXY(jj))
                        Next
                    ElseIf ii = 3 Then
                        For jj As Short = 1 To flankXY.Length - 1 Step 2
                            flankXY(jj) = CDbl(-flankXY(jj))
                        Next
                    ElseIf ii = 4 Then
                        For jj As Short = 0 To flankXY.Length - 1 Step 2
                            flankXY(jj) = CDbl(-flankXY(jj))
                        Next
                    End If

                    DrawRoutines.DrawSpline2D(G, myPen, flankXY, StartPoint.X, StartPoint.Y, 0, 0, 0, 0, 0, _
                        myAP.dblX, 0, 0, myAP.sngMateCompensateAngle * CSng(1), _
                        sngEW, sngNS, Scale / Fctr, 0.25, ptsDummy, False)
                Next
            Next

        Else
            ' One lobe: each flank is drawn as it is and then with every y negated, mirroring it
            ' across the x axis.
            For Each F As Flank In m_colTeeth
                Dim flankXY() As Double

                For ii As Short = 1 To 2

                    'for each point in the spline
                    flankXY = F.dblFlank

                    If ii = 2 Then
                        'mirror to create the other side
                        For jj As Short = 1 To flankXY.Length - 1 Step 2
                            flankXY(jj) = -flankXY(jj)
                        Next
                    End If

                    DrawRoutines.DrawSpline2D(G, myPen, flankXY, StartPoint.X, StartPoint.Y, 0, 0, 0, 0, 0, _
                        myAP.dblX, 0, 0, myAP.sngMateCompensateAngle * CSng(1), _
                        sngEW, sngNS, Scale / Fctr, 0.25, ptsDummy, False)

                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' VB treats an empty string as equal to Nothing, so an empty note also reads back as the hint
    ''' text.
    ''' </summary>
    <Browsable(False)>
    Public Property strNotes() As String
        Get
            If m_strStream2 = Nothing Then m_strStream2 = "Shift-Enter for next line"
            Return m_strStream2
        End Get
        Set(ByVal Value As String)
            m_strStream2 = Value
        End Set
    End Property

#End Region

#Region "curves"
    ''' <summary>
    ''' Returns iPoints + 1 pitch points as x,y pairs, closing back on the start. The buffer and
    ''' last count are Static, so they persist per instance. A call with a new count resizes the
    ''' buffer and forces recomputation, while the same count with Recalc False returns the cached
    ''' values. The returned array is the buffer itself, so a later recomputation at the same count
    ''' rewrites what earlier callers hold. Unlike CalculateXY, this curve runs counter-clockwise
    ''' (positive sine).
    ''' </summary>
    Private Function GetPitchCurve(ByVal iPoints As Short, ByVal Recalc As Boolean) As Double()
        Static intLastPoints As Short
        Static dblxy(241) As Double
        Dim jj As Short

        'Calculate and store the pitch curve x,y points

        'Check if latest data
        If intLastPoints <> iPoints Then
            Recalc = True
            ReDim dblxy(iPoints * 2 + 1)       'add 1 for the first point at the end since last =first
            intLastPoints = iPoints
        End If

        If Recalc = True Then

            'create a wrapper for the m_intEllipse data
            Dim A As Double = Me.dblA
            Dim B As Double = Me.dblB

            ' The small epsilon on the end angle keeps 360 inside the loop despite rounding in the
            ' repeated step. For 180 points the step is 2°, filling 181 pairs, or 362 values.
            Dim degreeStep As Double = 360.0 / iPoints
            For Angle As Double = 0 To 360 + 0.00001 Step degreeStep
                ' Polar radius of the lobed curve. With two lobes, A = 2 and B = 1: at 0° the
                ' denominator is 2B, so R = 2AB / 2B = 2; at 90°, cos 180° = -1 gives R = 2AB / 2A
                ' = 1. The factor 2/intLobes leaves two-lobe points unchanged and doubles one-lobe
                ' ones. A one-lobe curve therefore runs from x = A at 0° (where R = A/2) to x = -B
                ' at 180° (where R = B/2).
                Dim R As Double = intLobes * A * B / (A + B - (A - B) * System.Math.Cos(intLobes * Angle * (Math.PI / 180)))
                dblxy(jj * 2) = R * System.Math.Cos(Angle * (Math.PI / 180)) * 2 / intLobes
                dblxy(jj * 2 + 1) = R * System.Math.Sin(Angle * (Math.PI / 180)) * 2 / intLobes
                jj += 1
            Next

        End If
        Return dblxy

    End Function

    ''' <summary>
    ''' Returns {x, y, normal angle in radians} for the middle of the tooth space after tooth
    ''' intTooth. It walks the cumulative lengths to the segment containing arc length pitch ×
    ''' (intTooth + 1/2) and interpolates inside it. For example, length 10 with 30 teeth gives a
    ''' pitch of 1/3, so tooth 0 looks for 1/6. If no segment holds that length, all three values
    ''' stay 0. For the last tooth of a one-lobe gear the normal is turned half a turn.
    ''' </summary>
    Private Function GetXYAng_CenterToothSpace(ByVal intTooth As Short) As Double()
        Dim xyAng(2) As Double
        Dim iIndex As Short

        'the center of the tooth space measured along the pitch curve
        Dim dblCenterLength As Double = dblCirclePitch * intTooth + dblCirclePitch / 2

        For ii As Short = 0 To CShort(intPoints - 1)
            If dblCenterLength >= dblLengthSoFar(ii) And dblCenterLength <= dblLengthSoFar(CShort(ii + 1)) Then
                Dim dblLength1 As Double = dblLengthSoFar(ii)
                Dim dblLength2 As Double = dblLengthSoFar(CShort(ii + 1))
                ' Fraction of the way along the segment. For example, lengths 1.0 and 1.2 with a
                ' target of 1.05 give 0.25, so X and Y lie a quarter of the way from sample ii to
                ' sample ii + 1.
                Dim dblRatio As Double = (dblCenterLength - dblLength1) / (dblLength2 - dblLength1)
                Dim X As Double = dblX(ii) + dblRatio * (dblX(CShort(ii + 1)) - dblX(ii))
                Dim Y As Double = dblY(ii) + dblRatio * (dblY(CShort(ii + 1)) - dblY(ii))
                Try
                    xyAng(iIndex) = X
                    xyAng(iIndex + 1) = Y
                    ' The normal is taken from the segment itself: the point angles jump by PI and
                    ' 2·PI where the pitch curve crosses the +y axis, so their mean fails there.
                    Dim dblNormal As Double = (360 - Formulas.CalculateLineAngle(dblX(ii), dblY(ii), dblX(CShort(ii + 1)), dblY(CShort(ii + 1)))) * (Math.PI / 180) - System.Math.PI / 2
                    If intNumberOfTeeth = intTooth And intLobes = 1 Then
                        xyAng(iIndex + 2) = dblNormal + System.Math.PI
                    Else
                        xyAng(iIndex + 2) = dblNormal
                    End If
                Catch ex As Exception
                End Try
                iIndex += 3S
                Exit For
            End If
        Next

        Return xyAng
    End Function

    ''' <summary>
    ''' Root curve: the pitch samples moved inward by the dedendum along their normals. The Static
    ''' buffer starts as 721 zeros, so the first call always computes. After that it recomputes only
    ''' when Recalc is True or its first x is 0, and iPoints matters only when it recomputes.
    ''' </summary>
    Private Function GetMinorCurve(ByVal iPoints As Short, ByVal Recalc As Boolean) As Double()
        Static dblxy(m_intPointsMMcurves) As Double

        ' CalcOffsets can return Nothing. Swapping in a two-zero array keeps the dblxy(0) test
        ' below from failing and makes the next call compute again.
        If dblxy Is Nothing Then ReDim dblxy(1)

        If Recalc Or dblxy(0) = 0 Then
            dblxy = CalcOffsets(iPoints, -dblDedendum)
        End If

        Return dblxy
    End Function

    ''' <summary>
    ''' Outside curve: the pitch samples moved outward by the addendum, with the same Static caching
    ''' as GetMinorCurve. The entity builders compute it with adder 0.2 and restore adder 0 before
    ''' returning. CheckForLineCrossingOutsideCurve reads the cache without recomputing, so while
    ''' those builders run, the flank cut-off tests use the widened curve.
    ''' </summary>
    Private Function GetMajorCurve(ByVal iPoints As Short, ByVal Recalc As Boolean, ByVal adder As Double) As Double()
        Static dblxy(m_intPointsMMcurves) As Double

        If dblxy Is Nothing Then ReDim dblxy(1)

        If Recalc Or dblxy(0) = 0 Then
            ' The offset is the addendum, which already includes the coefficient, widened by
            ' adder; 0.2 pushes the curve 20% further out.
            dblxy = CalcOffsets(iPoints, dblAddendum * (1 + adder))
        End If

        Return dblxy
    End Function

    ''' <summary>
    ''' Reading normalises the stored count. Two lobes need an even total with an odd half; one lobe
    ''' needs an odd total. A count that breaks the rule is raised by one and stored on each read
    ''' until it fits: with two lobes, 32 reads as 33, then 34, and stays 34.
    ''' </summary>
    <Browsable(False)>
    Public Property intNumberOfTeeth() As Integer
        Get
            If intLobes = 2 Then
                'two lobes need an even number of teeth with an odd number on each half
                If Formulas.IsEven(m_intNumberOfTeeth) Then
                    If m_intNumberOfTeeth / 2 = Int(m_intNumberOfTeeth / 2) Then
                        If Not Formulas.IsEven(CInt(m_intNumberOfTeeth / 2)) Then
                            Return m_intNumberOfTeeth
                        Else
                            m_intNumberOfTeeth += 1S
                            Return m_intNumberOfTeeth
                        End If
                    Else
                        m_intNumberOfTeeth += 1S
                        Return m_intNumberOfTeeth
                    End If
                Else
                    m_intNumberOfTeeth += 1S
                    Return m_intNumberOfTeeth
                End If
            ElseIf Not Formulas.IsEven(m_intNumberOfTeeth) Then
                'one lobe needs an odd number of teeth
                Return m_intNumberOfTeeth
            Else
                m_intNumberOfTeeth += 1S
                Return m_intNumberOfTeeth
            End If
        End Get
        Set(ByVal value As Integer)
            ' Values that break the lobe rule, or are 500 or more, are dropped without notice.
            ' With two lobes, 34 is taken (17 is odd) but 32 is not. IsDirty is raised for a
            ' changed value even when the lock keeps it from being stored. The tab refresh runs in
            ' every case.
            If intLobes = 2 Then
                If Formulas.IsEven(value) And value < 500 AndAlso value / 2 = Int(value / 2) AndAlso Not Formulas.IsEven(CInt(value / 2)) Then
                    If m_intNumberOfTeeth <> value Then IsDirty = True
                    If Not blnLocked Then
                        m_intNumberOfTeeth = CShort(value)
                        Recalculate()
                    End If
                End If
            ElseIf Not Formulas.IsEven(value) And value < 500 Then
                If m_intNumberOfTeeth <> value Then IsDirty = True
                If Not blnLocked Then
                    m_intNumberOfTeeth = CShort(value)
                    Recalculate()
                End If
            End If
            DefaultGTX.UpdateTABs()
        End Set
    End Property

    ''' <summary>
    ''' Reading defaults the lobe count to 2 and stores it. It also sets the teeth spinner's step. A
    ''' step of 2 for one lobe keeps an odd count odd (31, 33). A step of 4 for two lobes keeps the
    ''' half odd: 30, 34 and 38 have halves 15, 17 and 19.
    ''' </summary>
    <Browsable(False)>
    Public Property intLobes() As Integer
        Get
            'Default 2 lobes
            If m_intStream(0) = 0 Then m_intStream(0) = 2 'number of lobes

            'Change the intervals for changing teeths per lobe
            If m_intStream(0) = 1 Then
                Module1.nudNumberofTeeth.Increment = 2
            Else
                Module1.nudNumberofTeeth.Increment = 4
            End If

            Return m_intStream(0)
        End Get
        Set(ByVal value As Integer)
            'limit the number of lobes
            If value < 1 Then value = 1
            ' Values outside 1..2 are clamped rather than rejected, and everything is then
            ' recalculated. The tooth count is brought into line with the new lobe rule only on
            ' its next read.
            If value > 2 Then value = 2

            m_intStream(0) = value

            If value = 1 Then
                Module1.nudNumberofTeeth.Increment = 2
            Else
                Module1.nudNumberofTeeth.Increment = 4
            End If
            Recalculate()
        End Set
    End Property

    ''' <summary>
    ''' Grid entry for the lobe count. Text that yields no number, or any edit while locked, is
    ''' ignored. The parsed value goes through intLobes, which clamps it and recalculates.
    ''' </summary>
    <CategoryAttribute("e Gear Geometry Data"), OrderedPropertyGrid.PropertyOrder(331), DescriptionAttribute("")>
    Public Property Number_of_Lobes() As String
        Get
            Return CStr(intLobes)
        End Get
        Set(ByVal Value As String)
            If blnLocked = True Then Exit Property

            Dim dblValue As Double
            Dim blnHasValue As Boolean

            ExtractSimpleValue(Value, dblValue, 4, blnHasValue)

            If blnHasValue = False Then Exit Property

            intLobes = CInt(dblValue)

        End Set
    End Property


    '////////////Following define the ellipitical shape///////////
    <Browsable(False)>
    Public Property dblA() As Double
        Get
            Return m_dblA
        End Get
        Set(ByVal Value As Double)
            ' Setting either radius recalculates at once. Major_Radius and Minor_Radius call
            ' Recalculate again afterwards, so a grid edit recalculates twice.
            m_dblA = Value
            Recalculate()
        End Set
    End Property
    <Browsable(False)>
    Public Property dblB() As Double
        Get
            Return m_dblB
        End Get
        Set(ByVal Value As Double)
            m_dblB = Value
            Recalculate()
        End Set
    End Property


    <Browsable(False)>
    Public Property dblThickness() As Double
        Get
            Return m_dblThickness
        End Get
        Set(ByVal value As Double)
            ' Thickness needs no recalculation. It only feeds the face outlines, the bore extent
            ' through dblmidPlane and the extrusion depths in PartCAD.
            m_dblThickness = value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblmidPlane() As Double
        Get

            ' Half the thickness, so the bore spans -dblmidPlane to +dblmidPlane around the mid
            ' plane.
            Return dblThickness / 2

        End Get
    End Property


    ''' <summary>
    ''' Default property: Me(i) reads the tangent angle of sample i in radians. Like dblX, dblY and
    ''' dblLengthSoFar below, the index must stay within the 0..720 range the arrays were given.
    ''' </summary>
    <Browsable(False)>
    Default Public Property dblAngle(ByVal index As Short) As Double
        Get
            Return m_dblAngle(index)
        End Get
        Set(ByVal Value As Double)
            m_dblAngle(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain indexed accessors for the pitch samples; they do no recalculation.
    ''' </summary>
    Public Property dblX(ByVal index As Short) As Double
        Get
            Return m_dblX(index)
        End Get
        Set(ByVal Value As Double)
            m_dblX(index) = Value
        End Set
    End Property

    Public Property dblY(ByVal index As Short) As Double
        Get
            Return m_dblY(index)
        End Get
        Set(ByVal Value As Double)
            m_dblY(index) = Value
        End Set
    End Property

    Public Property dblLengthSoFar(ByVal index As Short) As Double
        Get
            Return m_dblLengthSoFar(index)
        End Get
        Set(ByVal Value As Double)
            m_dblLengthSoFar(index) = Value
        End Set
    End Property
    '///////////////////////////////////////////////////////////

    <Browsable(False)>
    Public Property dblCirclePitch() As Double
        Get

            ' Circular pitch is not stored; it is derived from the diametral pitch as PI / DP ×
            ' Inch. With the default DP of 10 that is about 0.31416 × Inch.
            Return System.Math.PI / dblDiametralPitch() * Inch

        End Get
        Set(value As Double)
            ' The setter inverts the getter, DP = PI / value × Inch, so reading back returns the
            ' value set. CalculateXY sets it to pitch length / N, which is how DP follows the
            ' curve: a length of 10 over 30 teeth gives a pitch of 0.3333 and a DP of about 9.425
            ' × Inch. Non-positive values and edits while locked leave DP unchanged.
            If value > 0 Then
                If blnLocked = True Then Return
                dblDiametralPitch = System.Math.PI / value * Inch
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property dblDiametralPitch() As Double
        Get
            'default pitch = 1/10"
            Return m_dblDiametralPitch
        End Get
        Set(value As Double)
            ' No range check and no recalculation here. The derived addendum, dedendum, pitch and
            ' module change on their next read.
            m_dblDiametralPitch = value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblModule() As Double
        Get
            ' Metric module from the diametral pitch: 25.4 / 10 = 2.54 with the default.
            Return 25.4 / dblDiametralPitch()
        End Get
    End Property


    <Browsable(False)>
    Public Property dblPressureAngle() As Double
        Get
            Return m_dblPressureAngle
        End Get
        Set(value As Double)
            ' Angles outside the range are ignored without notice; accepted angles trigger a
            ' recalculation of the flanks.
            If value >= 10 And value <= 45 Then
                m_dblPressureAngle = value
                Recalculate()
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property intPoints() As Short
        Get
            'Default the resolutions of points used to calculate the teeth
            If m_intPoints = Nothing Then m_intPoints = m_intPointsMMcurves
            ' A zero count falls back to 720 and is stored, so intPoints never reads as 0.
            Return m_intPoints
        End Get
        Set(value As Short)
            ' Changing the count neither resizes the sample arrays nor recalculates.
            m_intPoints = value
        End Set
    End Property


    ''' <summary>
    ''' Builds the leading flank of tooth iTooth as an x,y array. The rack's leading flank line is
    ''' placed at every pitch sample, and crossings of consecutive lines give points on their
    ''' envelope, which is the generated profile. Points are kept until a step between them crosses
    ''' the outside curve, then averaged in pairs. The point nearest the centre is the root. From
    ''' the root outward, points are kept up to the outside radius, and the root point is replaced
    ''' by a fillet toward the previous tooth space.
    ''' </summary>
    Public Function GetSplineLeading(ByVal iTooth As Short, ByVal dAddendumFactor As Double) As Double()


        Dim myLine1 As LineCI
        Dim Xintersection As Double
        Dim Yintersection As Double
        Dim xy(1) As Double

        Dim myCol As New Collection


        For ii As Short = 0 To intPoints

            Dim myLine As New LineCI

            GetRackLeading(ii, iTooth, myLine, dAddendumFactor)

            myCol.Add(myLine)

        Next
        ' The last tooth's flank straddles the seam where arc length restarts at 0. Eleven more
        ' lines from the start of the curve are therefore added, placed as tooth 0.
        If iTooth = intNumberOfTeeth Then
            For ii As Short = 0 To 10
                Dim myLine As New LineCI
                GetRackLeading(ii, 0, myLine, dAddendumFactor)
                myCol.Add(myLine)
            Next
        End If

        Dim XYintersecting As New PointF
        Dim myColintersection As New Collection
        'find the intersecting point for each adjacent line
        For ii As Short = 0 To myCol.Count - 2
            ' The Collection is 1-based, so items ii + 1 and ii + 2 are neighbouring lines.
            ' Crossings that Formulas.CheckIntersection does not accept are skipped.
            Dim Line1 As LineCI = CType(myCol(ii + 1), LineCI)
            Dim Line2 As LineCI = CType(myCol(ii + 2), LineCI)

            Formulas.GetIntersection(Line1.Xs, Line1.Ys, Line1.Xe, Line1.Ye, Line2.Xs, Line2.Ys, Line2.Xe, Line2.Ye, Xintersection, Yintersection)

            Dim myBool As Boolean
            Formulas.CheckIntersection(Line1.Xs, Line1.Ys, Line1.Xe, Line1.Ye, Line2.Xs, Line2.Ys, Line2.Xe, Line2.Ye, _
                        Xintersection, Yintersection, myBool)

            If myBool = True Then
                ' PointF is a structure, so Add stores a copy and reusing the variable for the
                ' next point is harmless.
                XYintersecting.X = CSng(Xintersection)
                XYintersecting.Y = CSng(Yintersection)
                myColintersection.Add(XYintersecting)
            End If

        Next


        For Each XYintersecting In myColintersection


            ' xy starts with room for one point. It grows by two values only once the first slot
            ' holds a non-zero x.
            If xy(0) <> Nothing Then ReDim Preserve xy(xy.Length + 1)

            xy(xy.Length - 2) = XYintersecting.X
            xy(xy.Length - 1) = XYintersecting.Y

            ' From the second point on, the step from the previous point is tested against the
            ' cached outside curve. The first step that crosses it ends collection, and the point
            ' reached by that step is already stored.
            If xy.Length > 2 Then
                Dim myLine As New LineCI
                myLine.Xs = CDbl(xy(xy.Length - 4))
                myLine.Ys = CDbl(xy(xy.Length - 3))
                myLine.Xe = CDbl(XYintersecting.X)
                myLine.Ye = CDbl(XYintersecting.Y)
                Dim myBool As Boolean = CheckForLineCrossingOutsideCurve(myLine)


                If myBool = True Then Exit For
            End If

        Next
        ' Averaging in pairs: point k becomes the midpoint of points k and k + 1, so (1, 2) and
        ' (1.2, 2.4) give (1.1, 2.2). The last point has no successor and is copied as it is, so
        ' the count stays the same.
        Dim xy2(xy.Length - 1) As Double
        For ii As Short = 0 To xy.Length - 3 Step 2

            xy2(ii) = (xy(ii) + xy(ii + 2)) / 2
            xy2(ii + 1) = (xy(ii + 1) + xy(ii + 3)) / 2

        Next

        xy2(xy2.Length - 2) = xy(xy2.Length - 2)
        xy2(xy2.Length - 1) = xy(xy2.Length - 1)

        ' The smallest distance from the gear centre marks the root. iPT is the even array index
        ' of that point, and only points from it onward are used below.
        Dim MinRadius As Double = System.Math.Sqrt((xy2(0) ^ 2 + xy2(1) ^ 2))
        Dim iPT As Short = 0

        For ii As Short = 0 To xy2.Length - 2 Step 2
            If System.Math.Sqrt((xy2(ii) ^ 2 + xy2(ii + 1) ^ 2)) < System.Math.Abs(MinRadius) Then
                'ensure actual radius is not negative. this prevents a negative root radius.
                MinRadius = System.Math.Sqrt((xy2(ii) ^ 2 + xy2(ii + 1) ^ 2))
                iPT = ii

            End If
        Next

        'The above gets the pitch point

        'This post section is to add a fifth point for fillets
        '--------------------------------------------------------
        Dim jj As Short = 0
        Dim jjj As Short = 0
        ReDim xy(0)

        Dim myAddtoEndPoint As Boolean


        ' Walks outward from the root. Each point is compared with the outside radius at its angle
        ' plus dAddendumFactor × addendum. The first point beyond that limit, or one whose check
        ' throws, is still stored and then ends the walk.
        For ii As Short = 0 To xy2.Length - 1 - iPT - jj Step 2

            Try
                'Check if the leading edge spline is going over the outside diameter
                '-------------------------------------------------------------------
                Dim radDistance As Double = CDbl(System.Math.Sqrt((xy2(ii + iPT) ^ 2 + xy2(ii + iPT + 1) ^ 2)))

                Dim radMaxOutside As Double = GetMaxRadiusAtAngle(xy2(ii + iPT), xy2(ii + iPT + 1), dAddendumFactor)
                radMaxOutside += dAddendumFactor * dblAddendum

                If radDistance > radMaxOutside Then myAddtoEndPoint = True
            Catch ex As Exception
                myAddtoEndPoint = True
            End Try

            If xy.Length = 1 Then
                ReDim Preserve xy(1)
            Else
                ReDim Preserve xy(xy.Length + 1)
            End If

            xy(jjj) = xy2(ii + iPT)
            xy(jjj + 1) = xy2(ii + iPT + 1)

            ' Once the second point is stored, the root point is replaced by a fillet. The
            ' fillet's origin is one dedendum in from the centre of the previous tooth space,
            ' along its normal. Its corner is where the first flank step meets a line through that
            ' origin square to the normal. The result holds 18 values: the origin, seven fillet
            ' points (the last overwriting the copied root point), then the second flank point.
            ' jjj jumps by 14 so that later points follow.
            If xy.Length = 4 Then
                'Add fillet points
                '------------------

                Dim XY_iTooth(2) As Double
                XY_iTooth = GetXYAng_CenterToothSpace(CShort(iTooth - 1))
                Dim Xorg As Double = XY_iTooth(0) - System.Math.Cos(XY_iTooth(2)) * dblDedendum
                Dim Yorg As Double = XY_iTooth(1) + System.Math.Sin(XY_iTooth(2)) * dblDedendum
                Dim Xxang As Double = Xorg + System.Math.Sin(XY_iTooth(2)) * 0.1
                Dim Yxang As Double = Yorg + System.Math.Cos(XY_iTooth(2)) * 0.1
                Dim XfilletIntersection As Double
                Dim YfilletIntersection As Double
                Formulas.GetIntersection(xy(0), xy(1), xy(2), xy(3), Xxang, Yxang, Xorg, Yorg, XfilletIntersection, YfilletIntersection)

                'replace endpoint with 18 point version
                ReDim Preserve xy(17)
                xy(17) = xy(3)
                xy(16) = xy(2)
                xy(15) = xy(1)
                xy(14) = xy(0)
                xy(0) = Xorg
                xy(1) = Yorg
                Dim xyfillet() As Double = GetFullFilletPoints(Xorg, _
                                                   Yorg, _
                                                   XfilletIntersection, _
                                                   YfilletIntersection, _
                                                   xy(14), _
                                                   xy(15), 7, iTooth)
                For ii2 As Short = 1 To 7
                    xy(ii2 * 2) = xyfillet(ii2 * 2)
                    xy(ii2 * 2 + 1) = xyfillet(ii2 * 2 + 1)
                Next

                jjj += 14

            End If

            If myAddtoEndPoint = True Then Exit For


            jjj += 2

        Next

        Return xy

    End Function
    ''' <summary>
    ''' Returns True as soon as the segment crosses any segment of the cached outside curve. The
    ''' curve is read with Recalc False, so it is whatever GetMajorCurve last computed, including
    ''' the widened version while an entity collection is being built.
    ''' </summary>
    Private Function CheckForLineCrossingOutsideCurve(ByVal myLine1 As LineCI) As Boolean
        Dim xyMajor() As Double = GetMajorCurve(m_intPointsMMcurves, False, 0)

        Dim Xintersection As Double
        Dim Yintersection As Double
        Dim blnintersect As Boolean

        For ii As Short = 0 To CShort(xyMajor.Length / 2 - 4)

            Dim myLine As New LineCI
            myLine.Xs = xyMajor(ii * 2)
            myLine.Ys = xyMajor(ii * 2 + 1)
            myLine.Xe = xyMajor((ii + 1) * 2)
            myLine.Ye = xyMajor((ii + 1) * 2 + 1)

            Formulas.GetIntersection(myLine1.Xs, myLine1.Ys, myLine1.Xe, myLine1.Ye, _
                                  myLine.Xs, myLine.Ys, myLine.Xe, myLine.Ye, _
                                  Xintersection, Yintersection)

            Formulas.CheckIntersection(myLine1.Xs, myLine1.Ys, myLine1.Xe, myLine1.Ye, _
                        myLine.Xs, myLine.Ys, myLine.Xe, myLine.Ye, _
                        Xintersection, Yintersection, blnintersect)
            If blnintersect = True Then Return True

        Next ii

        Return False
    End Function

    ''' <summary>
    ''' Returns intPoints + 1 points on an arc tangent to two lines that meet at the corner (xc,
    ''' yc): one through (x1, y1) and one through (x2, y2). Let d be the shorter corner distance and
    ''' 2α the angle between the lines. The centre lies on the bisector at d / cos α, and the radius
    ''' is d / cos α × cos(π/2 - α) = d·tan α, so the arc touches both lines at distance d. For a
    ''' right angle with d = 1: the centre is √2 from the corner, the radius is 1 and the sweep is
    ''' 90°.
    ''' </summary>
    Public Function GetFullFilletPoints(ByVal x1 As Double, _
                                        ByVal y1 As Double, _
                                        ByVal xc As Double, _
                                        ByVal yc As Double, _
                                        ByVal x2 As Double, _
                                        ByVal y2 As Double, _
                                        ByVal intPoints As Short, _
                                        ByVal iTooth As Short) As Double()


        Dim xArray() As Double
        ReDim xArray(intPoints * 2 + 1)


        Dim cirDistance As Double


        Dim DisX1Xc As Double
        Dim DisX2Xc As Double
        Dim DisX1Xc_Old As Double
        Dim DisX2Xc_Old As Double

        Dim TotalDegree As Double

        Dim X3 As Double
        Dim Y3 As Double

        Dim DeltaX As Double
        Dim DeltaY As Double
        Dim LineLengthOfAdjustment As Double

        DisX1Xc = Formulas.CalculateLineLength(xc, yc, x1, y1)
        DisX2Xc = Formulas.CalculateLineLength(xc, yc, x2, y2)


        Dim DegreeXc2x1 As Double = GetLineAngleRev1Rads(xc, yc, x1, y1)

        Dim DegreeXc2x2 As Double = GetLineAngleRev1Rads(xc, yc, x2, y2)

        Dim DgreeStart As Double = DegreeXc2x1 - DegreeXc2x2      '(Previously in Degrees) Degree between start angle to the start of the arc
        Dim DegreeFinish As Double = System.Math.PI - (DegreeXc2x1 - DegreeXc2x2) '(Previously in Degrees) Degree between end of arc and the start angle
        ' Keeps the sweep within one full turn when the two direction angles wrap.
        If DegreeFinish > 2 * System.Math.PI Then
            DegreeFinish -= 2 * System.Math.PI
        End If

        TotalDegree = DegreeFinish  'if start is > than end the subtract to get localchange


        DisX2Xc_Old = DisX1Xc_Old
        DisX1Xc_Old = DisX1Xc

        LineLengthOfAdjustment = Formulas.LesserValue(DisX1Xc, DisX2Xc) / System.Math.Cos(DgreeStart / 2)

        'rotate this point degree/2 for the distance
        'Rotate the original point
        X3 = xc + LineLengthOfAdjustment * System.Math.Cos(DgreeStart / 2 + DegreeXc2x2)
        Y3 = yc + LineLengthOfAdjustment * System.Math.Sin(DgreeStart / 2 + DegreeXc2x2)

        ' Radius of the arc: the centre distance times the cosine of half the sweep.
        DeltaX = LineLengthOfAdjustment * System.Math.Cos(TotalDegree / 2)

        Dim X As Double
        Dim Y As Double

        For ii As Short = 0 To intPoints

            ' The arc is centred on the direction from its centre back toward the corner and spans
            ' half the sweep on either side, in intPoints equal steps; 7 steps give 8 points.
            Dim JoinedAngle As Double = DegreeXc2x2 + DgreeStart / 2 - System.Math.PI - TotalDegree / 2 + TotalDegree * (ii / intPoints)
            X = X3 + DeltaX * System.Math.Cos(JoinedAngle)
            Y = Y3 + DeltaX * System.Math.Sin(JoinedAngle)
            xArray(ii * 2) = X
            xArray(ii * 2 + 1) = Y

        Next

        Return xArray

    End Function

    'Radian output needed here, since radians are expected elsewhere
    Function GetLineAngleRev1Rads(ByVal x1 As Double, ByVal Y1 As Double, ByVal x2 As Double, ByVal Y2 As Double) As Double


        ' Direction from (x1, Y1) to (x2, Y2) in radians, in the range [0, 2π). Atan covers only
        ' ±π/2, so the quadrant is restored from the signs: (-1, -1) gives π/4 + π = 5π/4, and (1,
        ' -1) gives -π/4 + 2π = 7π/4. Coincident points fall into the vertical case and return
        ' 3π/2.
        Dim deltaX As Double
        Dim deltaY As Double

        deltaX = x2 - x1
        deltaY = Y2 - Y1

        'Check if 90 or 270
        If deltaX <> 0 And deltaY <> 0 Then
            Dim result As Double = System.Math.Atan(deltaY / deltaX)
            If deltaX > 0 And deltaY > 0 Then
                'first quadrant
                GetLineAngleRev1Rads = result 'this result is in Radian
            ElseIf deltaX < 0 And deltaY > 0 Then
                'second quadrant
                GetLineAngleRev1Rads = System.Math.PI + result 'in Radian
            ElseIf deltaX < 0 And deltaY < 0 Then
                GetLineAngleRev1Rads = System.Math.PI + result  ' in Radian
            ElseIf deltaX > 0 And deltaY < 0 Then
                GetLineAngleRev1Rads = 2 * System.Math.PI + result
            End If
        ElseIf deltaX = 0 Then
            If deltaY > 0 Then
                GetLineAngleRev1Rads = System.Math.PI / 2  'should return 90 degrees in radians
            Else
                GetLineAngleRev1Rads = 3 * System.Math.PI / 2   'should return 270degrees
            End If
        ElseIf deltaY = 0 Then
            If deltaX > 0 Then
                GetLineAngleRev1Rads = 0   'should return degree or radian, whichever
            Else
                GetLineAngleRev1Rads = System.Math.PI  'should return 180degree or PI radian
            End If
        End If

    End Function


    ''' <summary>
    ''' Builds the trailing flank of tooth iTooth in the same way as GetSplineLeading, but from the
    ''' rack's trailing flank line. Intersection points are ignored until a step crosses the outside
    ''' curve; from there on every point is collected. After averaging, points up to the root are
    ''' kept, and an 8-point fillet is appended that ends at the root origin of this tooth's own
    ''' space. The next tooth's leading flank starts from that same origin. Fewer than three
    ''' collected points returns Nothing.
    ''' </summary>
    Public Function GetSplineTrailing(ByVal iTooth As Short, ByVal dAddendumFactor As Double) As Double()

        Dim ptTests As Point
        Dim xy(1) As Double

        Dim myCol As New Collection

        If intLobes = 2 Then
            For ii As Short = 0 To intPoints Step 1
                Dim myLine As New LineCI
                GetRackTrailing(ii, iTooth, myLine, dAddendumFactor)
                myCol.Add(myLine)
            Next
        Else
            For ii As Short = 0 To CType(intPoints + 0, Short)
                Dim myLine As New LineCI
                GetRackTrailing(ii, iTooth, myLine, dAddendumFactor)
                myCol.Add(myLine)
            Next
            ' For one lobe, tooth numbers beyond N get 11 extra lines from the start of the curve.
            ' The first cumulative length is set to 0 before those lines read it.
            If iTooth >= intNumberOfTeeth + 1 Then
                m_dblLengthSoFar(0) = 0
                For ii As Short = 0 To 10
                    Dim myLine As New LineCI
                    GetRackTrailingSingleLobeLastTooth(ii, iTooth, myLine, dAddendumFactor)
                    myCol.Add(myLine)
                Next
            End If
        End If


        Dim XYintersecting As New PointF
        Dim blnintersect As Boolean
        Dim myColintersection As New Collection
        Dim XYbeforintersecting As PointF
        Dim Xintersection As Double
        Dim Yintersection As Double

        'find the intersecting point for each adjacent line
        For ii As Short = 0 To myCol.Count - 2

            Dim Line1 As LineCI = CType(myCol(ii + 1), LineCI)
            Dim Line2 As LineCI = CType(myCol(ii + 2), LineCI)

            Formulas.GetIntersection(Line1.Xs, Line1.Ys, Line1.Xe, Line1.Ye, Line2.Xs, Line2.Ys, Line2.Xe, Line2.Ye, _
                        Xintersection, Yintersection)

            Formulas.CheckIntersection(Line1.Xs, Line1.Ys, Line1.Xe, Line1.Ye, Line2.Xs, Line2.Ys, Line2.Xe, Line2.Ye, _
                        Xintersection, Yintersection, blnintersect)

            If blnintersect = True Then
                XYintersecting.X = CSng(Xintersection)
                XYintersecting.Y = CSng(Yintersection)
                myColintersection.Add(XYintersecting)
            End If

        Next


        Dim ii2 As Short = 0
        Dim blnBreakDoNotAddMore As Boolean = False
        For Each XYintersecting In myColintersection
            'check if line cross when both le and te points.
            'The intercepting points will pickup splines going to the back of the adjacents tooth


            'Check if this line (from point a to b) crosses the major curce.
            If XYbeforintersecting <> Nothing And blnBreakDoNotAddMore = False Then
                ' XYbeforintersecting starts as the empty point, so the first intersection only
                ' becomes the previous point. Once a crossing is found, the flag stays True and
                ' later steps are no longer tested.
                Dim myLine As New LineCI
                myLine.Xs = XYbeforintersecting.X
                myLine.Ys = XYbeforintersecting.Y
                myLine.Xe = XYintersecting.X
                myLine.Ye = XYintersecting.Y
                blnBreakDoNotAddMore = CheckForLineCrossingOutsideCurve(myLine)
            End If

            If blnBreakDoNotAddMore = True Then
                'Once the line from the last point crossed the major curve
                'the points from there on are collected
                If xy(0) = Nothing Then
                    ' The point before the crossing is stored first, so the collected run starts
                    ' with both ends of the crossing step.
                    ReDim Preserve xy(1)
                    xy(xy.Length - 2) = XYbeforintersecting.X
                    xy(xy.Length - 1) = XYbeforintersecting.Y
                End If

                ReDim Preserve xy(xy.Length + 1)
                xy(xy.Length - 2) = XYintersecting.X
                xy(xy.Length - 1) = XYintersecting.Y
            Else
                XYbeforintersecting = XYintersecting
            End If

        Next

        ' Three points are the fewest that the averaging and fillet steps can use; callers treat
        ' Nothing as a failed flank.
        If xy.Length < 6 Then Return Nothing

        ' Averaging here drops the last point: n points become n - 1 midpoints.
        Dim xy2(xy.Length - 1 - 2) As Double
        'for betweener point for the ptt (for zero degree rack position)
        For ii As Short = 0 To xy.Length - 3 Step 2

            xy2(ii) = (xy(ii) + xy(ii + 2)) / 2
            xy2(ii + 1) = (xy(ii + 1) + xy(ii + 3)) / 2

        Next
        Dim MinRadius As Double = System.Math.Sqrt((xy2(0) ^ 2 + xy2(1) ^ 2))
        Dim iPT As Short = 0

        For ii2 = 0 To xy2.Length - 2 Step 2
            If System.Math.Sqrt((xy2(ii2) ^ 2 + xy2(ii2 + 1) ^ 2)) < System.Math.Abs(MinRadius) Then
                'ensure actual radius is not negative. this prevents a negative root radius.
                MinRadius = System.Math.Sqrt((xy2(ii2) ^ 2 + xy2(ii2 + 1) ^ 2))
                iPT = ii2

            End If
        Next

        'The above gets the pitch point

        'This post section is to add a fifth point for fillets
        '--------------------------------------------------------
        Dim ii3 As Short = 0
        ReDim xy(0)


        ' Only points from the start of the run up to the root (index iPT) are kept. The limit is
        ' twice the outside radius at the point's angle plus twice dAddendumFactor × addendum, and
        ' a point beyond it is skipped rather than ending the loop.
        For ii As Short = 0 To iPT + 0 - 0 Step 2

            Try
                'Check if the leading edge spline is going over the outside diameter
                '-------------------------------------------------------------------
                Dim radDistance As Double = CDbl(System.Math.Sqrt((xy2(ii + 0) ^ 2 + xy2(ii + 1) ^ 2)))

                Dim radMaxOutside As Double
                radMaxOutside = GetMaxRadiusAtAngle(xy2(ii + 0), xy2(ii + 1), dAddendumFactor)
                radMaxOutside *= 2
                radMaxOutside += dAddendumFactor * dblAddendum * 2

                If Not (radDistance > radMaxOutside) Then
                    Try
                        If xy.Length = 1 Then
                            ReDim Preserve xy(1)
                        Else
                            ReDim Preserve xy(xy.Length + 1)
                        End If
                        Try
                            xy(ii3) = xy2(ii)
                            xy(ii3 + 1) = xy2(ii + 1)
                        Catch ex As Exception
                        End Try
                        ii3 += 2

                    Catch ex As Exception
                    End Try
                End If
            Catch ex As Exception
            End Try
        Next


        Dim XY_iTooth(2) As Double
        ' Root origin of this tooth's own space, one dedendum in along its normal. The fillet
        ' corner is where the last flank step meets a short line from that origin.
        XY_iTooth = GetXYAng_CenterToothSpace(iTooth)
        Dim Xorg As Double = XY_iTooth(0) - System.Math.Cos(XY_iTooth(2)) * dblDedendum
        Dim Yorg As Double = XY_iTooth(1) + System.Math.Sin(XY_iTooth(2)) * dblDedendum
        Dim Xxang As Double = Xorg + System.Math.Sin(XY_iTooth(2) + 3) * 0.1
        Dim Yxang As Double = Yorg + System.Math.Cos(XY_iTooth(2) + 3) * 0.1
        Dim XfilletIntersection As Double
        Dim YfilletIntersection As Double
        Formulas.GetIntersection(xy(xy.Length - 4), xy(xy.Length - 3), xy(xy.Length - 2), xy(xy.Length - 1), Xxang, Yxang, Xorg, Yorg, XfilletIntersection, YfilletIntersection)

        Dim xyfillet() As Double = GetFullFilletPoints(xy(xy.Length - 2), _
                                                       xy(xy.Length - 1), _
                                                       XfilletIntersection, _
                                                       YfilletIntersection, _
                                                       Xorg, _
                                                       Yorg, 7, iTooth)
        ' All eight fillet points, running from the last flank point to the root origin, are
        ' appended.
        For ii2 = 0 To 7
            ReDim Preserve xy(xy.Length + 1)
            xy(xy.Length - 2) = xyfillet(ii2 * 2)
            xy(xy.Length - 1) = xyfillet(ii2 * 2 + 1)
        Next

        Return xy

    End Function

    ''' <summary>
    ''' Places the rack's leading flank for tooth intTooth as it sits when rolled to pitch sample
    ''' myPoint. In rack coordinates, x runs across the pitch line and y along it. The flank crosses
    ''' the pitch line a quarter pitch before the tooth's arc position, less the length already
    ''' rolled, and leans by the pressure angle. Example with pitch 0.31416, addendum 0.1, factor 0,
    ''' tooth 0, sample 0 and no backlash: the origin is -0.07854, the tip end is at y ≈ -0.0421 and
    ''' the root end at y ≈ -0.1149.
    ''' </summary>
    Private Sub GetRackLeading(ByVal myPoint As Short, ByVal intTooth As Short, ByRef myLine As LineCI, ByVal dAddendumFactor As Double)
        'set trailing point (negative parameter)
        Dim LengthToOriginOfTooth As Double = (intTooth * dblCirclePitch) - m_dblLengthSoFar(myPoint) - (dblCirclePitch / 4) + (dblBacklash / 4)
        Dim dblXPressureAngle As Double = (dblAddendum() * (1 + dAddendumFactor))
        Dim dblYPressureAngle As Double = LengthToOriginOfTooth + (System.Math.Tan(dblPressureAngle() * (System.Math.PI / 180)) * dblAddendum * (1 + dAddendumFactor))
        RotateAboutCenter(dblXPressureAngle, dblYPressureAngle, dblX(myPoint), dblY(myPoint), dblAngle(myPoint))
        myLine.Xs = dblXPressureAngle
        myLine.Ys = dblYPressureAngle

        ' The root end uses the plain addendum, so only the tip end moves with dAddendumFactor.
        dblXPressureAngle = -dblAddendum()
        dblYPressureAngle = LengthToOriginOfTooth - (System.Math.Tan(dblPressureAngle() * (System.Math.PI / 180)) * dblAddendum)
        RotateAboutCenter(dblXPressureAngle, dblYPressureAngle, dblX(myPoint), dblY(myPoint), dblAngle(myPoint))
        myLine.Xe = dblXPressureAngle
        myLine.Ye = dblYPressureAngle
    End Sub

    ''' <summary>
    ''' Same construction as GetRackTrailing, but the flank position adds the rolled length instead
    ''' of subtracting it from a tooth offset. It is used for the first eleven samples past the seam
    ''' of a one-lobe gear.
    ''' </summary>
    Private Sub GetRackTrailingSingleLobeLastTooth(ByVal myPoint As Short, ByVal intTooth As Short, ByRef myLine As LineCI, ByVal dAddendumFactor As Double)
        'set trailing point (negative parameter)
        Dim LengthToOriginOfTooth As Double = m_dblLengthSoFar(myPoint) + (dblCirclePitch / 4) - (dblBacklash / 4)
        Dim dblXPressureAngle As Double = (dblAddendum * (1 + dAddendumFactor))
        Dim dblYPressureAngle As Double = LengthToOriginOfTooth - (System.Math.Tan(dblPressureAngle * (System.Math.PI / 180)) * dblAddendum * (1 + dAddendumFactor))
        RotateAboutCenter(dblXPressureAngle, dblYPressureAngle, dblX(myPoint), dblY(myPoint), dblAngle(myPoint))
        myLine.Xs = dblXPressureAngle
        myLine.Ys = dblYPressureAngle

        dblXPressureAngle = -dblAddendum
        dblYPressureAngle = LengthToOriginOfTooth + (System.Math.Tan(dblPressureAngle * (System.Math.PI / 180)) * dblAddendum)
        RotateAboutCenter(dblXPressureAngle, dblYPressureAngle, dblX(myPoint), dblY(myPoint), dblAngle(myPoint))
        myLine.Xe = dblXPressureAngle
        myLine.Ye = dblYPressureAngle

        If intTooth = intNumberOfTeeth And myPoint = 10 Then
            'curve crosses center
            'but not perfectly center. slight shift at trailing spline of last tooth.
            'treat this as a knucklebone tooth.
        End If
    End Sub

    ''' <summary>
    ''' Trailing counterpart of GetRackLeading. The flank crosses the pitch line a quarter pitch
    ''' after the tooth's arc position, less a quarter of the backlash, so a rack tooth's two flanks
    ''' are half a pitch apart. It leans the other way: the tip end sits at -tan(PA)·addendum·(1 +
    ''' factor) and the root end at +tan(PA)·addendum.
    ''' </summary>
    Private Sub GetRackTrailing(ByVal myPoint As Short, ByVal intTooth As Short, ByRef myLine As LineCI, ByVal dAddendumFactor As Double)

        'set trailing point (negative parameter)
        Dim LengthToOriginOfTooth As Double

        If myPoint >= m_dblLengthSoFar.Length Then
            Dim deltaLength As Double = m_dblLengthSoFar(m_dblLengthSoFar.Length - 1) - m_dblLengthSoFar(m_dblLengthSoFar.Length - (myPoint - m_dblLengthSoFar.Length) - 1)
            LengthToOriginOfTooth = (intTooth * dblCirclePitch) + m_dblLengthSoFar(m_dblLengthSoFar.Length - 1) + deltaLength
        Else
            LengthToOriginOfTooth = (intTooth * dblCirclePitch) - m_dblLengthSoFar(myPoint)

        End If
        Dim LengthToOriginOfToothAdjusted As Double = LengthToOriginOfTooth + (dblCirclePitch / 4) - (dblBacklash / 4)
        Dim dblXPressureAngle As Double = (dblAddendum * (1 + dAddendumFactor))
        Dim dblYPressureAngle As Double = LengthToOriginOfToothAdjusted - (System.Math.Tan(dblPressureAngle * (System.Math.PI / 180)) * dblAddendum * (1 + dAddendumFactor))
        RotateAboutCenter(dblXPressureAngle, dblYPressureAngle, dblX(myPoint), dblY(myPoint), dblAngle(myPoint))
        myLine.Xs = dblXPressureAngle
        myLine.Ys = dblYPressureAngle

        dblXPressureAngle = -dblAddendum
        dblYPressureAngle = LengthToOriginOfToothAdjusted + (System.Math.Tan(dblPressureAngle * (System.Math.PI / 180)) * dblAddendum)
        RotateAboutCenter(dblXPressureAngle, dblYPressureAngle, dblX(myPoint), dblY(myPoint), dblAngle(myPoint))
        myLine.Xe = dblXPressureAngle
        myLine.Ye = dblYPressureAngle

        If intTooth = intNumberOfTeeth And myPoint = m_intPointsMMcurves Then
            'curve crosses center
            'but not perfectly center. slight shift at trailing spline of last tooth.
            'treat this as a knucklebone tooth.
        End If

    End Sub


    ''' <summary>
    ''' Maps a rack point onto the curve: x' = x·sin θ + y·cos θ and y' = x·cos θ - y·sin θ, then
    ''' shifts by the sample (cx, cy). At θ = 90°, the angle CalculateXY gives the first sample,
    ''' this becomes x' = x and y' = -y. Rack x then points outward along +x, and rack y runs down
    ''' the curve, the direction in which the samples advance from there.
    ''' </summary>
    Private Sub RotateAboutCenter(ByRef x As Double, ByRef y As Double, ByVal cx As Double, ByVal cy As Double, ByVal AngleRAD As Double)
        Dim dblXRotated As Double = System.Math.Sin(AngleRAD) * x + System.Math.Cos(AngleRAD) * y
        Dim dblYRotated As Double = -System.Math.Sin(AngleRAD) * y + System.Math.Cos(AngleRAD) * x
        x = dblXRotated + cx
        y = dblYRotated + cy
    End Sub

    ''' <summary>
    ''' Fills the four sample arrays for intPoints + 1 equally spaced polar angles, running
    ''' clockwise (negative sine) from +x. With two lobes, A = 2 and B = 1, sample 0 is (2, 0) and
    ''' sample 180 (90°) is (0, -1). Each cumulative length adds the chord from the previous sample,
    ''' each inner angle averages the directions of its two chords, and both end angles are fixed at
    ''' 90°. Finally the circular pitch becomes the total length over the tooth count, which also
    ''' resets the diametral pitch unless locked.
    ''' </summary>
    Public Sub CalculateXY()
        'calculate the unknown radii, x, y and angles for the points

        'create a wrapper for the m_intEllipse data
        Dim A As Double = Me.dblA
        Dim B As Double = Me.dblB

        'set the radii for all points
        Dim R As Double

        ' The loop counter is a Double, so it is converted each time it is used as an index.
        For ii As Double = 0 To intPoints
            Dim Angle360 As Double = ii / intPoints * 360 * (Math.PI / 180)

            R = intLobes * A * B / (A + B - (A - B) * System.Math.Cos(intLobes * Angle360))
            dblX(ii) = R * System.Math.Cos(Angle360) * 2 / intLobes
            dblY(ii) = R * -System.Math.Sin(Angle360) * 2 / intLobes

            'Store the angle so that the pitch length can be calculated
            If ii = 0 Then dblAngle(ii) = (90 + 0) * Math.PI / 180

            If ii > 0 Then
                'Calculate the distance from the origin along minor axis
                dblLengthSoFar(ii) = dblLengthSoFar(ii - 1) + Formulas.CalculateLineLength(dblX(ii - 1), dblY(ii - 1), dblX(ii), dblY(ii))
            End If

            If ii > 1 Then
                Dim LineAng1 As Double = 360 - Formulas.CalculateLineAngle(dblX(ii - 2), dblY(ii - 2), dblX(ii - 1), dblY(ii - 1))
                Dim LineAng2 As Double = 360 - Formulas.CalculateLineAngle(dblX(ii - 1), dblY(ii - 1), dblX(ii - 0), dblY(ii - 0))
                dblAngle(ii - 1) = ((LineAng1 + LineAng2) / 2 + 0) * (Math.PI / 180)


            End If
            If ii = intPoints Then dblAngle(ii) = (90 + 0) * Math.PI / 180
        Next

        dblCirclePitch = GetPitchLength() / CDbl(intNumberOfTeeth)
    End Sub

    ''' <summary>
    ''' Outside radius along the ray from the centre through (X, Y). It takes the radius of the
    ''' pitch sample picked by the ray's angle and adds the widened addendum divided by a cosine
    ''' between that sample's normal and the ray, so the addendum is measured along the ray. The
    ''' code assumes intPoints / 360 samples per degree, 2 at the default, so 45° picks sample 90;
    ''' negative indices wrap by intPoints.
    ''' </summary>
    Private Function GetMaxRadiusAtAngle(ByVal X As Double, ByVal Y As Double, ByVal dblAddendumFactor As Double) As Double
        Dim dblAngle As Double

        dblAngle = Formulas.GetLineAngle(0, 0, X, Y)
        'since we are using all the points 360 degrees is equal to 180 intPoints

        Dim mySplineSubDiv As Short = CShort(intPoints / 360)
        Dim iPt As Short = CShort(dblAngle * mySplineSubDiv)


        If iPt < 0 Then iPt += intPoints
        Dim dblReturnRadius As Double
        Try
            dblReturnRadius = CDbl(System.Math.Sqrt(dblX(iPt) ^ 2 + dblY(iPt) ^ 2))
        Catch ex As Exception
        End Try

        'get the length to side of addendum and add to addendum length
        'making sure we don't get a divide by zero.

        If System.Math.Cos(Me.dblAngle(iPt) - (System.Math.PI / 2)) = 0 Then
            dblReturnRadius += dblAddendum * (1 + dblAddendumFactor)
        Else
            Dim dblDeltaRadius As Double = System.Math.Abs(dblAddendum * (1 + dblAddendumFactor) / System.Math.Cos(Me.dblAngle(iPt) - (System.Math.PI / 2) - (dblAngle * (System.Math.PI / 180))))
            dblReturnRadius += dblDeltaRadius
        End If

        Return dblReturnRadius

    End Function

    ''' <summary>
    ''' Total pitch curve length: the cumulative chord length at the last sample. It is only
    ''' meaningful after CalculateXY has run.
    ''' </summary>
    Public Function GetPitchLength() As Double
        Return CDbl(m_dblLengthSoFar(intPoints))
    End Function
#End Region

#End Region

    <Browsable(False)>
    Public Property dblCoefficientAddendum() As Double
        Get
            Return m_dblCoefficientAddendum
        End Get
        Set(value As Double)
            ' Both coefficients recalculate on change. Coefficient_Addendum and
            ' Coefficient_Clearance call Recalculate once more after setting them.
            m_dblCoefficientAddendum = value
            Recalculate()
        End Set
    End Property

    <Browsable(False)>
    Public Property dblCoefficientClearance() As Double
        Get
            Return m_dblCoefficientClearance
        End Get
        Set(value As Double)
            m_dblCoefficientClearance = value
            Recalculate()
        End Set
    End Property

    <Browsable(False)>
    Public Property dblAddendum() As Double
        Get
            ' Always derived as coefficient / DP × Inch, e.g. 1 / 10 = 0.1 × Inch, so assigning it
            ' has no effect.
            Return dblCoefficientAddendum / dblDiametralPitch() * Inch
        End Get
        Set(value As Double)
        End Set
    End Property


    <Browsable(False)>
    Public Property dblBacklash() As Double
        Get
            Return m_dblBacklash
        End Get
        Set(value As Double)
            ' While locked, neither the stored backlash nor the geometry changes.
            If blnLocked = True Then
                Exit Property
            Else
                m_dblBacklash = value
            End If
            Recalculate()

        End Set
    End Property

    <CategoryAttribute("g Tooth Form"),
    OrderedPropertyGrid.PropertyOrder(65),
    DescriptionAttribute("Backlash (transverse) is the thinning (or thickening if a negative value) of the tooth profile after any modification to the tooth form.")>
    Public Property Backlash() As String
        Get
            ' Shown and parsed in the current length units. IsDirty is set only when the parsed
            ' value differs, and the value then goes through dblBacklash, which honours the lock.
            Return Format(CDbl(dblBacklash), strDecimals & LengthUnits())
        End Get
        Set(value As String)
            Dim lTmp As Double
            Dim blnHasValue As Boolean
            ExtractLinearValue(value, lTmp, 4, LengthUnits, blnHasValue)
            If blnHasValue = True Then
                If dblBacklash <> lTmp Then IsDirty = True
                dblBacklash = lTmp
            End If
        End Set
    End Property


    <Browsable(False)>
    Public ReadOnly Property dblDedendum() As Double
        Get
            ' Dedendum = (addendum + clearance coefficient) / DP × Inch. The defaults give 1.335 /
            ' 10 = 0.1335 × Inch.
            Return ((dblCoefficientAddendum + dblCoefficientClearance) / dblDiametralPitch * Inch)
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblPitchDiameter() As Double
        Get
            ' Twice dblA; in this class it only places the bore's diameter dimension.
            Return (dblA * 2)
        End Get
    End Property

    <CategoryAttribute("a Standard"), OrderedPropertyGrid.PropertyOrder(113), DescriptionAttribute("Addendum Coefficient is a constant that is divided by the diametral pitch to determine the length of the addendum before any modification.")>
    Public Property Coefficient_Addendum() As String
        Get
            Return Format(CDbl(dblCoefficientAddendum), strDecimals)
        End Get
        Set(value As String)
            Dim dblValue As Double
            Dim blnHasValue As Boolean
            ExtractSimpleValue(value, dblValue, 6, blnHasValue)
            If blnHasValue = True Then
                ' Accepts values strictly between 0.2 and 2 and warns otherwise. An accepted edit
                ' recalculates twice, once in the property setter and once here.
                If dblValue > 0.2 And dblValue < 2 Then
                    dblCoefficientAddendum = dblValue
                    Recalculate()
                Else
                    MessageBox.Show("The value must be between 0.2 and 2", "GearTrax", MessageBoxButtons.OK)
                End If
            End If
        End Set
    End Property

    <CategoryAttribute("a Standard"), OrderedPropertyGrid.PropertyOrder(113), DescriptionAttribute("Clearance Coefficient is a constant that is divided by the diametral pitch to determine the additional length of the dedendum (plus the addendum) before any modification.")>
    Public Property Coefficient_Clearance() As String
        Get
            Return Format(CDbl(dblCoefficientClearance), strDecimals)
        End Get
        Set(value As String)
            Dim dblValue As Double
            Dim blnHasValue As Boolean
            ExtractSimpleValue(value, dblValue, 6, blnHasValue)
            If blnHasValue = True Then
                ' Accepts 0.1 to 0.5 inclusive and warns otherwise.
                If dblValue >= 0.1 And dblValue <= 0.5 Then
                    dblCoefficientClearance = dblValue
                    Recalculate()
                Else
                    MessageBox.Show("The value must be between 0.1 and 0.5", "GearTrax", MessageBoxButtons.OK)
                End If
            End If
        End Set
    End Property

    <CategoryAttribute("c Pitch"), OrderedPropertyGrid.PropertyOrder(101), DescriptionAttribute("Diametral Pitch is the ratio of the number of teeth to the number of inches in the pitch diameter. There is a fixed relation between Diametral pitch (DP) and Circular pitch (CP), namely CP = n/DP.")>
    Public ReadOnly Property Pitch_Diametral() As String
        Get
            Return Format(CDbl(dblDiametralPitch), strDecimals & "0")
        End Get
    End Property

    <CategoryAttribute("c Pitch"), OrderedPropertyGrid.PropertyOrder(101), DescriptionAttribute("")>
    Public ReadOnly Property Pitch_Circular() As String
        Get
            ' Shows the pitch from the last CalculateXY, which is the pitch length divided by the
            ' tooth count.
            Return Format(CDbl(dblCirclePitch), strDecimals & "0")
        End Get
    End Property

    <CategoryAttribute("c Pitch"), OrderedPropertyGrid.PropertyOrder(101), DescriptionAttribute("")>
    Public ReadOnly Property Pitch_Length_of_Curve() As String
        Get
            Return Format(CDbl(GetPitchLength), strDecimals)
        End Get
    End Property

    <CategoryAttribute("c Pitch"), OrderedPropertyGrid.PropertyOrder(101), DescriptionAttribute("Diametral Pitch is the ratio of the number of teeth to the number of inches in the pitch diameter. There is a fixed relation between Diametral pitch (DP) and Circular pitch (CP), namely CP = n/DP.")>
    Public ReadOnly Property Module_() As String
        Get
            Return Format(CDbl(dblModule), strDecimals & "0")
        End Get
    End Property


    <CategoryAttribute("f Pressure Angles"), DescriptionAttribute("Pressure Angle is the angle between a tooth profile and the radial line at its pitch point. In involute teeth, pressure angle is often described also as the angle between the line of action and the line tangent to the pitch circle. Standard pressure angles are established in connection with standard gear-tooth proportions.")>
    Public Property Pressure_Angle() As String
        Get
            ' Shown in the user's angle units. On input, values outside 10 to 45 degrees are
            ' dropped without notice by dblPressureAngle.
            Return Format(CDbl(dblPressureAngle), strAnglePlaces & Default1.Angle_Units)
        End Get
        Set(value As String)
            Dim dblvalue As Double
            Dim blnHasValue As Boolean
            ExtractDegreeValue(value, dblvalue, 4, blnHasValue)
            If blnHasValue = True Then
                dblPressureAngle = dblvalue
            End If
        End Set
    End Property

    <CategoryAttribute("a Standard"), OrderedPropertyGrid.PropertyOrder(113), DescriptionAttribute("")>
    Public Property Thickness() As String
        Get
            Return Format(CDbl(dblThickness), strDecimals & LengthUnits)
        End Get
        Set(value As String)
            Dim dblvalue As Double
            Dim blnHasValue As Boolean
            ExtractLinearValue(value, dblvalue, 5, LengthUnits, blnHasValue)
            If blnHasValue = True Then
                ' No recalculation follows, because the face outlines and extrusion depths read
                ' the thickness directly.
                dblThickness = dblvalue
            End If
        End Set
    End Property


    <CategoryAttribute("a Standard"), OrderedPropertyGrid.PropertyOrder(113), DescriptionAttribute("")>
    Public Property Major_Radius() As String
        Get
            Return Format(CDbl(dblA), strDecimals & LengthUnits)
        End Get
        Set(value As String)
            Dim dblvalue As Double
            Dim blnHasValue As Boolean
            ExtractLinearValue(value, dblvalue, 5, LengthUnits, blnHasValue)
            If blnHasValue = True Then
                dblA = dblvalue
                Recalculate()
            End If
        End Set
    End Property
    <CategoryAttribute("a Standard"), OrderedPropertyGrid.PropertyOrder(113), DescriptionAttribute("")>
    Public Property Minor_Radius() As String
        Get
            Return Format(CDbl(dblB), strDecimals & LengthUnits)
        End Get
        Set(value As String)
            Dim dblvalue As Double
            Dim blnHasValue As Boolean
            ExtractLinearValue(value, dblvalue, 5, LengthUnits, blnHasValue)
            If blnHasValue = True Then
                dblB = dblvalue
                Recalculate()
            End If
        End Set
    End Property

    <CategoryAttribute("a Standard"), OrderedPropertyGrid.PropertyOrder(113), DescriptionAttribute("")>
    Public ReadOnly Property Major_Outside_Radius() As String
        Get
            ' Pitch radius on the x axis plus one addendum; Minor_Outside_Radius does the same
            ' with dblB.
            Return Format(CDbl(dblA + dblAddendum), strDecimals & LengthUnits)
        End Get
    End Property

    <CategoryAttribute("a Standard"), OrderedPropertyGrid.PropertyOrder(113), DescriptionAttribute("")>
    Public ReadOnly Property Minor_Outside_Radius() As String
        Get
            Return Format(CDbl(dblB + dblAddendum), strDecimals & LengthUnits)
        End Get
    End Property


    <CategoryAttribute("e Gear Geometry Data"), OrderedPropertyGrid.PropertyOrder(80), DescriptionAttribute("Defines the number of teeth for this component.")>
    Public Property Number_of_teeth() As Integer
        Get
            Return intNumberOfTeeth()
        End Get
        Set(ByVal value As Integer)
            ' Values of 2100 or more are ignored here. Below that, intNumberOfTeeth applies the
            ' lobe rule and the 500 limit, and Recalculate runs again even when that setter
            ' dropped the value.
            If value < 2100 Then
                intNumberOfTeeth() = value
                Recalculate()
            End If
        End Set
    End Property

#Region "Part Creation"


    <CategoryAttribute("b Part Modeling"), OrderedPropertyGrid.PropertyOrder(312), DescriptionAttribute("")>
    Public Property Create_in_CAD() As EllipticalCreation
        Get
            Return m_enmCreate
        End Get
        Set(value As EllipticalCreation)
            m_enmCreate = value
        End Set
    End Property


#Region "Feature Creation"

    ''' <summary>
    ''' Assembles the part: a base extrusion from the outside curve and bore, and a cut extrusion
    ''' from the tooth profile for the current lobe count. A mirror is added, across two planes for
    ''' two lobes and one plane for one lobe, along with a construction sketch of the pitch curve.
    ''' Both extrusions extend half the thickness on each side of the sketch plane.
    ''' </summary>
    Public ReadOnly Property PartCAD(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL

        Get

            Dim Feat1 As New PartFeaturesALL
            Feat1.Units = Inch
            Feat1.PartName = Me.strName

            With Feat1

                Dim line1 As New LineCI

                .Pattern.Plane = PartFeaturesALL.PlanesCI.Front

                ' colBaseEntities replaces the outside-curve cache with a 181-point version. The
                ' tooth entity property read next rebuilds it at full resolution.
                .SketchExtrudeBase.SketchCI.Entities = colBaseEntities
                .SketchExtrudeBase.SketchCI.SketchName = "BaseSketch"
                .SketchExtrudeBase.IsCut = False
                .SketchExtrudeBase.Depth1 = dblThickness / 2
                .SketchExtrudeBase.Depth2 = dblThickness / 2
                .SketchExtrudeBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                .SketchExtrudeBase.intSideSE = 1
                .SketchExtrudeBase.Name = Name_Component

                If intLobes = 2 Then
                    .SketchExtrudeTooth.SketchCI.Entities = colTeethEntities2Lobes
                Else
                    .SketchExtrudeTooth.SketchCI.Entities = colTeethEntities1Lobe
                End If
                .SketchExtrudeTooth.SketchCI.SketchName = "TeethCutSketch"
                .SketchExtrudeTooth.Name = "TeethCutExtrude"
                .SketchExtrudeTooth.Depth1 = dblThickness / 2
                .SketchExtrudeTooth.Depth2 = dblThickness / 2
                .SketchExtrudeTooth.IsCut = True
                .SketchExtrudeTooth.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                .SketchExtrudeTooth.IsCut = True

                If intLobes = 2 Then
                    .MirrorDouble.blnDoublePattern = True
                    .MirrorDouble.Plane1 = PartFeaturesALL.PlanesCI.Top
                    .MirrorDouble.Plane2 = PartFeaturesALL.PlanesCI.Right
                    .MirrorDouble.blnCreate = True
                Else
                    .MirrorDouble.blnDoublePattern = False
                    .MirrorDouble.Plane1 = PartFeaturesALL.PlanesCI.Top
                    .MirrorDouble.blnCreate = True
                End If


                .AuxiliarySketch.SketchCI.Entities = colAuxiliarySketch
                .AuxiliarySketch.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                .AuxiliarySketch.Depth1 = 0
                .AuxiliarySketch.Depth2 = 0
                .AuxiliarySketch.SketchCI.SketchName = "PitchCurveSketch"

            End With
            ' Side effect: objAPElliptical2 gets an x of dblA + dblB. For one lobe, that is the
            ' full width of the pitch curve, from x = A to x = -B.
            objAPElliptical2.dblX = dblA + dblB

            Return Feat1

        End Get

    End Property


#End Region

    <Browsable(False)>
    Public ReadOnly Property colMinorandBoreEntities() As Collection
        Get
            'Entity0 = Circle of Boretype
            'Entity1 = CreateClipper tool
            'entity7 = Minor curve
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' Builds the closed cutting profile for a two-lobe gear. Each tooth space from tooth N/2
    ''' onward is one spline: the trailing flank of tooth ii joined to the leading flank of ii + 1.
    ''' Straight lines cross the tooth tips between splines, followed by the last tooth's trailing
    ''' flank and lines closing the shape along the y axis and y = dblA. For N = 30 this gives 7
    ''' joined splines (ii 15 to 21) plus the flank of tooth 22.
    ''' </summary>
    <Browsable(False)>
    Public Property colTeethEntities2Lobes() As Collection
        Get

            Dim dblInch As Double = Inch

            Dim colEntities As New Collection
            Dim line1 As New LineCI
            Dim eSpline As SplineCI


            Dim x1, x2, y1, y2 As Double

            ' The outside curve is widened by 20% while the flanks are built, which moves their
            ' cut-off outward. Every exit path restores it with adder 0.
            Dim intCounter As Short = 0

            'Add the addendum curve
            GetMajorCurve(m_intPointsMMcurves, True, 0.2)


            'for each tooth except the last
            For ii As Short = CShort(intNumberOfTeeth / 2) To CShort(intNumberOfTeeth / 2 + (intNumberOfTeeth - 2) / 4 - 1)
                'Update the flanks

                'NO clipper needed here since only got to the outside diameter will be shown.


                'add the spline at the back of the tooth and add the leading spline for the next point

                Dim LeadSpline() As Double = GetSplineTrailing(ii, 0.25)
                ' The trailing flank of ii and the leading flank of ii + 1 both end at the root
                ' origin of tooth space ii, so joining them gives one continuous outline of that
                ' space.
                Dim TrailSpline() As Double = GetSplineLeading(ii + 1, 0.25)

                ' A failed flank aborts the whole profile; the outside curve is restored first.
                If LeadSpline Is Nothing Then
                    GetMajorCurve(m_intPointsMMcurves, True, 0)
                    Return Nothing
                End If

                JoinSplines(LeadSpline, TrailSpline)

                colEntities.Add(New SplineCI)
                intCounter += 1
                eSpline = CType(colEntities(colEntities.Count), SplineCI)
                eSpline.DB = LeadSpline
                eSpline.Construction = False
                eSpline.Is2d = True
                eSpline.dblSimplify = 0.000001
                eSpline.intSplineNumber = intCounter

                If Default1.objOptions.Constrain_Involute_Sketch = True Then
                    eSpline.Restraint(0) = EntitiesCI.Restraints.Fixed
                Else
                    eSpline.Restraint(0) = EntitiesCI.Restraints.None
                End If


                'for 38 out of 40 create the line at the front
                x1 = LeadSpline(LeadSpline.Length - 2)
                y1 = LeadSpline(LeadSpline.Length - 1)

                'Create the line at the front of the gear from mid point 
                colEntities.Add(New LineCI)
                ' Each new tip line starts at the end of the current spline. Its end is filled in
                ' on the next pass, or after the loop, with the start of the next spline.
                line1 = CType(colEntities(colEntities.Count), LineCI)
                line1.Xs = x1
                line1.Ys = y1

                ' On the first pass, the start of the first spline is kept as (x2, y2) for closing
                ' the profile.
                If ii = intNumberOfTeeth / 2 Then
                    x2 = LeadSpline(0)
                    y2 = LeadSpline(1)

                    x1 = LeadSpline(LeadSpline.Length - 2)
                    y1 = LeadSpline(LeadSpline.Length - 1)
                Else

                    'For aclear curve do not add a lineCI at the back, but have LE up to next TE spline
                    line1 = CType(colEntities(colEntities.Count - 2), LineCI)
                    ' Count - 2 is the tip line added on the previous pass (Count is the new line
                    ' and Count - 1 this spline).
                    line1.Xe = LeadSpline(0)
                    line1.Ye = LeadSpline(1)


                End If
            Next

            'Add the last TE flank
            colEntities.Add(New SplineCI)
            intCounter += 1
            eSpline = CType(colEntities(colEntities.Count), SplineCI)
            eSpline.DB = GetSplineTrailing(CShort(intNumberOfTeeth / 2 + (intNumberOfTeeth - 2) / 4), 0.25)
            eSpline.Construction = False
            eSpline.Is2d = True
            eSpline.dblSimplify = 0.000001
            eSpline.intSplineNumber = intCounter

            If eSpline.DB Is Nothing Then
                GetMajorCurve(m_intPointsMMcurves, True, 0)
                Return Nothing
            End If

            'for the first curve
            'First draw the start point to origin points and back to to find point that intersect
            line1 = CType(colEntities(colEntities.Count - 1), LineCI)
            ' The last open tip line ends at the start of the final trailing flank.
            line1.Xe = eSpline.DB(0)
            line1.Ye = eSpline.DB(1)


            Dim x0 As Double
            Dim y0 As Double

            x0 = eSpline.DB(eSpline.DB.Length - 2)
            y0 = eSpline.DB(eSpline.DB.Length - 1)

            If Default1.objOptions.Constrain_Involute_Sketch = True Then
                eSpline.Restraint(0) = EntitiesCI.Restraints.Fixed
            Else
                eSpline.Restraint(0) = EntitiesCI.Restraints.None
            End If

            ' From the end of the final flank the profile is closed. If that end lies left of the
            ' y axis, a line runs across to x = 0 and then up to (0, dblA); otherwise a single
            ' line runs straight to (0, dblA).
            Dim Zero As Double = 0

            'Get the x,y on the pitch for that spline and at 45 degree to find XY of origin
            If x0 < Zero Then


                colEntities.Add(New LineCI)
                line1 = CType(colEntities(colEntities.Count), LineCI)
                line1.Xs = x0
                line1.Ys = y0
                line1.Xe = Zero
                line1.Ye = y0

                colEntities.Add(New LineCI)
                line1 = CType(colEntities(colEntities.Count), LineCI)
                line1.Xs = Zero
                line1.Ys = y0
                line1.Xe = Zero
                line1.Ye = dblA

            Else

                colEntities.Add(New LineCI)
                line1 = CType(colEntities(colEntities.Count), LineCI)
                line1.Xs = x0
                line1.Ys = y0
                line1.Xe = Zero
                line1.Ye = dblA

            End If

            'Add the line crossing at the the center of the ellipical gear
            colEntities.Add(New LineCI)
            ' Then the profile runs along y = dblA to x2 and down to the first spline's start,
            ' closing the loop.
            line1 = CType(colEntities(colEntities.Count), LineCI)
            line1.Xs = Zero
            line1.Ys = dblA
            line1.Xe = x2
            line1.Ye = dblA

            colEntities.Add(New LineCI)
            line1 = CType(colEntities(colEntities.Count), LineCI)
            line1.Xs = x2
            line1.Ys = dblA
            line1.Xe = x2
            line1.Ye = y2

            ' Restores the normal outside curve before returning.
            GetMajorCurve(m_intPointsMMcurves, True, 0)

            Return colEntities

        End Get
        Set(value As Collection)
            m_colBaseEntities = value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property myDB() As Double()
        Get
            For ii As Short = CShort((intNumberOfTeeth + 1) / 2) To CShort(intNumberOfTeeth - 1)
                'Update the flanks

                'NO clipper needed here since only got to the outside diameter will be shown.


                'add the spline at the back of the tooth and add the leading spline for the next point

                Dim LeadSpline() As Double = GetSplineTrailing(ii, 0.25)
                Dim TrailSpline() As Double = GetSplineLeading(ii + 1, 0.25)
                If LeadSpline IsNot Nothing And TrailSpline IsNot Nothing Then
                    JoinSplines(LeadSpline, TrailSpline)
                End If
            Next
        End Get
    End Property


    ''' <summary>
    ''' One-lobe counterpart. It starts with the leading flank of tooth (N + 1)/2, then adds one
    ''' joined spline per tooth space up to tooth N, with tip lines between them. A box through
    ''' (1.1·dblA, 0), (1.1·dblA, dblA), (-dblA, dblA) and (-dblA, 0) then returns along the x axis
    ''' to the first flank. For N = 31: the leading flank of 16, then spaces 16 to 30.
    ''' </summary>
    <Browsable(False)>
    Public Property colTeethEntities1Lobe() As Collection
        Get

            Dim dblInch As Double = Inch

            Dim line1 As New LineCI
            Dim eSpline As SplineCI

            Dim y0 As Double
            Dim x0 As Double
            Dim x1 As Double
            Dim y1 As Double

            ' ==================================================================================================


            Dim intCounter As Short = 0
            Dim colTeethEntities2lobes As New Collection
            'Add the addendum curve
            GetMajorCurve(m_intPointsMMcurves, True, 0.2)

            colTeethEntities2lobes.Add(New SplineCI)
            intCounter += 1
            eSpline = CType(colTeethEntities2lobes(colTeethEntities2lobes.Count), SplineCI)
            eSpline.DB = GetSplineLeading(CShort((intNumberOfTeeth + 1) / 2), 0.25)
            eSpline.Construction = False
            eSpline.Is2d = True
            eSpline.dblSimplify = 0.000001
            eSpline.intSplineNumber = intCounter

            x0 = eSpline.DB(0)
            y0 = eSpline.DB(1)

            x1 = eSpline.DB(eSpline.DB.Length - 2)
            y1 = eSpline.DB(eSpline.DB.Length - 1)

            colTeethEntities2lobes.Add(New LineCI)
            line1 = CType(colTeethEntities2lobes(colTeethEntities2lobes.Count), LineCI)
            line1.Xs = x1
            line1.Ys = y1


            'for each tooth except the last
            For ii As Short = CShort((intNumberOfTeeth + 1) / 2) To CShort(intNumberOfTeeth - 1)
                'Update the flanks

                'NO clipper needed here since only got to the outside diameter will be shown.


                'add the spline at the back of the tooth and add the leading spline for the next point

                Dim LeadSpline() As Double = GetSplineTrailing(ii, 0.25)
                Dim TrailSpline() As Double = GetSplineLeading(ii + 1, 0.25)
                ' If only the leading-flank half fails, the trailing flank is used unjoined; a
                ' failed trailing flank aborts the profile.
                If LeadSpline IsNot Nothing And TrailSpline IsNot Nothing Then
                    JoinSplines(LeadSpline, TrailSpline)
                End If
                If LeadSpline Is Nothing Then
                    GetMajorCurve(m_intPointsMMcurves, True, 0)
                    Return Nothing
                End If
                colTeethEntities2lobes.Add(New SplineCI)
                intCounter += 1
                eSpline = CType(colTeethEntities2lobes(colTeethEntities2lobes.Count), SplineCI)
                eSpline.DB = LeadSpline
                eSpline.Construction = False
                eSpline.Is2d = True
                eSpline.dblSimplify = 0.000001
                eSpline.intSplineNumber = intCounter

                If Default1.objOptions.Constrain_Involute_Sketch = True Then
                    eSpline.Restraint(0) = EntitiesCI.Restraints.Fixed
                Else
                    eSpline.Restraint(0) = EntitiesCI.Restraints.None
                End If


                'for 38 out of 40 create the line at the front

                x1 = LeadSpline(LeadSpline.Length - 2)
                y1 = LeadSpline(LeadSpline.Length - 1)

                'Note the last spline already has a line


                If ii = CShort(intNumberOfTeeth - 1) Then


                    ' On the last space no new tip line is added. The open line from the previous
                    ' pass is closed onto this spline's start, leaving (x1, y1) as the free end.
                    x1 = LeadSpline(LeadSpline.Length - 2)
                    y1 = LeadSpline(LeadSpline.Length - 1)

                    line1 = CType(colTeethEntities2lobes(colTeethEntities2lobes.Count - 1), LineCI)
                    line1.Xe = LeadSpline(0)
                    line1.Ye = LeadSpline(1)

                Else
                    'Create the line at the front of the gear from mid point and x0
                    colTeethEntities2lobes.Add(New LineCI)
                    line1 = CType(colTeethEntities2lobes(colTeethEntities2lobes.Count), LineCI)
                    line1.Xs = x1
                    line1.Ys = y1


                    'Fill in last point for the last tooth or For
                    'For a clear curve do not add a lineCI at the back, but have LE up to next TE spline
                    line1 = CType(colTeethEntities2lobes(colTeethEntities2lobes.Count - 2), LineCI)
                    ' Same bookkeeping as the two-lobe profile: Count - 2 is the previous tip
                    ' line.
                    line1.Xe = LeadSpline(0)
                    line1.Ye = LeadSpline(1)

                End If
            Next

            'Add a line crossing the X axis from y1 out to dblA * 1.1
            colTeethEntities2lobes.Add(New LineCI)
            ' The closing box starts with a line from the last flank end to (1.1·dblA, 0) on the x
            ' axis.
            line1 = CType(colTeethEntities2lobes(colTeethEntities2lobes.Count), LineCI)
            line1.Xs = x1
            line1.Ys = y1
            line1.Xe = dblA * 1.1
            line1.Ye = 0

            colTeethEntities2lobes.Add(New LineCI)
            line1 = CType(colTeethEntities2lobes(colTeethEntities2lobes.Count), LineCI)
            line1.Xs = dblA * 1.1
            line1.Ys = 0
            line1.Xe = dblA * 1.1
            line1.Ye = dblA

            colTeethEntities2lobes.Add(New LineCI)
            line1 = CType(colTeethEntities2lobes(colTeethEntities2lobes.Count), LineCI)
            line1.Xs = dblA * 1.1
            line1.Ys = dblA
            line1.Xe = -dblA
            line1.Ye = dblA

            colTeethEntities2lobes.Add(New LineCI)
            line1 = CType(colTeethEntities2lobes(colTeethEntities2lobes.Count), LineCI)
            line1.Xs = -dblA
            line1.Ys = dblA
            line1.Xe = -dblA
            line1.Ye = 0

            colTeethEntities2lobes.Add(New LineCI)
            line1 = CType(colTeethEntities2lobes(colTeethEntities2lobes.Count), LineCI)
            line1.Xs = -dblA
            line1.Ys = 0
            line1.Xe = x0
            line1.Ye = 0

            ' The vertical closing line is skipped when the first flank already starts on the x
            ' axis, which avoids a zero-length line.
            If y0 <> 0 Then
                colTeethEntities2lobes.Add(New LineCI)
                line1 = CType(colTeethEntities2lobes(colTeethEntities2lobes.Count), LineCI)
                line1.Xs = x0
                line1.Ys = 0
                line1.Xe = x0
                line1.Ye = y0
            End If

            GetMajorCurve(m_intPointsMMcurves, True, 0)

            Return colTeethEntities2lobes

        End Get
        Set(value As Collection)
            m_colBaseEntities = value
        End Set
    End Property

    ''' <summary>
    ''' Two-lobe profile built from separate, unjoined leading and trailing flank splines for teeth
    ''' N/2 to N/2 + (N - 2)/4. Lines run from each leading flank's end to the following trailing
    ''' flank's start, and the profile is closed along x = 0 and y = dblA. It does not widen the
    ''' outside curve first.
    ''' </summary>
    <Browsable(False)>
    Public Property colTeethEntitiesSaveforawhile() As Collection
        Get

            Dim dblInch As Double = Inch

            Dim colTeethEntities1Lobe As New Collection
            Dim line1 As New LineCI
            Dim eSpline As SplineCI


            Dim y0 As Double
            Dim x0 As Double
            Dim x1 As Double
            Dim y1 As Double

            'for 2 lobes
            'Add the spline marking the first flank of the tooth
            For ii As Short = CShort(intNumberOfTeeth / 2) To CShort(intNumberOfTeeth / 2 + (intNumberOfTeeth - 2) / 4)
                'Update the flanks

                'NO clipper needed here since only got to the outside diameter will be shown.


                'add the spline at the back of the tooth and add the leading spline for the next point
                If ii <> intNumberOfTeeth / 2 Then
                    colTeethEntities1Lobe.Add(New SplineCI)
                    eSpline = CType(colTeethEntities1Lobe(colTeethEntities1Lobe.Count), SplineCI)
                    eSpline.DB = GetSplineLeading(ii, 0.25)
                    eSpline.Construction = False
                    eSpline.Is2d = True

                    If Default1.objOptions.Constrain_Involute_Sketch = True Then
                        eSpline.Restraint(0) = EntitiesCI.Restraints.Fixed
                    Else
                        eSpline.Restraint(0) = EntitiesCI.Restraints.None
                    End If

                    'create a line from the point marking the beginning of the ellipse flank
                    colTeethEntities1Lobe.Add(New LineCI)
                    line1 = CType(colTeethEntities1Lobe(colTeethEntities1Lobe.Count), LineCI)
                    line1.Xs = eSpline.DB(eSpline.DB.Length - 2)
                    line1.Ys = eSpline.DB(eSpline.DB.Length - 1)

                End If

                colTeethEntities1Lobe.Add(New SplineCI)
                eSpline = CType(colTeethEntities1Lobe(colTeethEntities1Lobe.Count), SplineCI)
                eSpline.DB = GetSplineTrailing(ii, 0.25)
                eSpline.Construction = False
                eSpline.Is2d = True

                If ii = intNumberOfTeeth / 2 Then
                    x0 = eSpline.DB(0)
                    y0 = eSpline.DB(1)

                End If
                If ii <> intNumberOfTeeth / 2 Then
                    line1.Xe = eSpline.DB(0)
                    line1.Ye = eSpline.DB(1)
                End If

                x1 = eSpline.DB(eSpline.DB.Length - 2)
                y1 = eSpline.DB(eSpline.DB.Length - 1)

                If Default1.objOptions.Constrain_Involute_Sketch = True Then
                    eSpline.Restraint(0) = EntitiesCI.Restraints.Fixed
                Else
                    eSpline.Restraint(0) = EntitiesCI.Restraints.None
                End If
            Next

            'for the first curve
            If x1 < 0 Then

                colTeethEntities1Lobe.Add(New LineCI)
                line1 = CType(colTeethEntities1Lobe(colTeethEntities1Lobe.Count), LineCI)
                line1.Xs = x1
                line1.Ys = y1
                line1.Xe = 0
                line1.Ye = y1

                colTeethEntities1Lobe.Add(New LineCI)
                line1 = CType(colTeethEntities1Lobe(colTeethEntities1Lobe.Count), LineCI)
                line1.Xs = 0
                line1.Ys = y1
                line1.Xe = 0
                line1.Ye = dblA

            Else

                colTeethEntities1Lobe.Add(New LineCI)
                line1 = CType(colTeethEntities1Lobe(colTeethEntities1Lobe.Count), LineCI)
                line1.Xs = x1
                line1.Ys = y1
                line1.Xe = 0
                line1.Ye = dblA

            End If

            'Add a line crossing the X axis from y0 up to the Y axislength of the ellipse

            colTeethEntities1Lobe.Add(New LineCI)
            line1 = CType(colTeethEntities1Lobe(colTeethEntities1Lobe.Count), LineCI)
            line1.Xs = 0
            line1.Ys = dblA
            line1.Xe = x0
            line1.Ye = dblA

            'Add the line crossing at the the center of the ellipical gear

            colTeethEntities1Lobe.Add(New LineCI)
            line1 = CType(colTeethEntities1Lobe(colTeethEntities1Lobe.Count), LineCI)
            line1.Xs = x0
            line1.Ys = dblA
            line1.Xe = x0
            line1.Ye = y0

            Return colTeethEntities1Lobe

        End Get
        Set(value As Collection)
            m_colBaseEntities = value
        End Set
    End Property

    ''' <summary>
    ''' Appends Spline2 to byrefSpline1 in place. The seam point becomes the average of the first
    ''' spline's last point and the second's first, and Spline2's remaining points follow. ByRef is
    ''' needed because ReDim Preserve creates a new array. For example, ends (1, 2) and (1.2, 2.2)
    ''' meet at (1.1, 2.1), and 10 and 6 values join into 14.
    ''' </summary>
    Sub JoinSplines(ByRef byrefSpline1() As Double, ByVal Spline2() As Double)

        byrefSpline1(byrefSpline1.Length - 2) = (byrefSpline1(byrefSpline1.Length - 2) + Spline2(0)) / 2
        byrefSpline1(byrefSpline1.Length - 1) = (byrefSpline1(byrefSpline1.Length - 1) + Spline2(1)) / 2
        'then add the rest of the data from the leading spline

        For ii As Short = 2 To CShort(Spline2.Length - 1) Step 2
            ReDim Preserve byrefSpline1(byrefSpline1.Length + 1)
            byrefSpline1(byrefSpline1.Length - 2) = Spline2(ii)
            byrefSpline1(byrefSpline1.Length - 1) = Spline2(ii + 1)
        Next

    End Sub


    ''' <summary>
    ''' Base sketch: the outside curve as a spline and, for a positive bore, a bore circle
    ''' dimensioned by diameter. The curve is computed at 180 points (720 \ 4, integer division),
    ''' one per fourth sample, which also leaves that coarser curve in GetMajorCurve's cache.
    ''' </summary>
    <Browsable(False)>
    Public Property colBaseEntities() As Collection
        Get
            Dim Circle1 As New CircleCI

            Dim dblInch As Double = Inch


            Dim colEntities As New Collection


            'Create an elllipse
            'NO clipper needed here since only got to the outside diameter will be shown.
            Dim E As SplineCI

            colEntities.Add(New SplineCI)
            E = CType(colEntities(colEntities.Count), SplineCI)
            Dim myline As New LineCI
            E.DB = GetMajorCurve(m_intPointsMMcurves \ 4, True, 0)

            If dblBore(Me) > 0 Then
                colEntities.Add(New CircleCI)
                Dim myCircle As CircleCI = CType(colEntities(colEntities.Count), CircleCI)

                myCircle.Xc = 0
                myCircle.Yc = 0
                myCircle.Zc = 0
                myCircle.Diameter = dblBore(Me)
                myCircle.DimensionName(0) = "BoreDiameter"
                myCircle.DimOrient(0) = EntitiesCI.DimensionOrient.Diameter
                ' The diameter dimension is placed at (2·dblA, 2·dblA).
                myCircle.DimX(0) = dblPitchDiameter
                myCircle.DimY(0) = dblPitchDiameter
                myCircle.Construction = False

                myCircle.DimOrient(1) = EntitiesCI.DimensionOrient.Concentric
                myCircle.DimensionPartner(1) = 0

            End If


            Return colEntities

        End Get
        Set(value As Collection)
            m_colBaseEntities = value
        End Set
    End Property

    ''' <summary>
    ''' Pitch curve as a construction spline at 120 points (720 \ 6, 3° steps); this recomputes
    ''' GetPitchCurve's cache at that count.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property colAuxiliarySketch() As Collection
        Get
            Dim colSketchBase As New Collection

            Dim dblInch As Double = Inch

            'Collection of entitied to be drawn in out sketch
            Dim Spl As New SplineCI
            colSketchBase.Add(Spl)


            'Pitch curve
            Spl.DB = GetPitchCurve(m_intPointsMMcurves \ 6, True)
            Spl.Construction = True

            Return colSketchBase

        End Get
    End Property

    ''' <summary>
    ''' Moves pitch samples along their normals by myOffset, taking every (intPoints / iPoints)-th
    ''' sample. Since cos(θ - π/2) = sin θ and -sin(θ - π/2) = cos θ, at sample 0 (θ = 90°) the
    ''' shift is purely along +x. With A = 2, an offset of 0.1 gives (2.1, 0) and -0.1335 gives
    ''' (1.8665, 0). For iPoints = 180 the step is 4, and 181 points fill the 362-value array.
    ''' </summary>
    Private Function CalcOffsets(ByVal iPoints As Short, ByVal myOffset As Double) As Double()
        Dim ii As Short
        Dim IDB(iPoints * 2 + 1) As Double


        ii = 0

        If intPoints = Nothing Then Return Nothing


        For jj As Short = 0 To intPoints Step CType(intPoints / iPoints, Short)

            IDB(ii) = dblX(jj) + System.Math.Cos(dblAngle(jj) - System.Math.PI / 2) * myOffset
            IDB(ii + 1) = dblY(jj) - System.Math.Sin(dblAngle(jj) - System.Math.PI / 2) * myOffset
            ii += 2
        Next
        Return IDB
    End Function
#End Region

#Region "Part Units"

    <CategoryAttribute("b Part Modeling"), DescriptionAttribute("Sets the measurement units for the component, select inches or millimeters.")>
    Public Overrides Property Units() As ciUnits
        Get
            Return m_intUnits
        End Get
        Set(ByVal Value As ciUnits)
            ' The stored lengths are converted before Recalculate runs, so the geometry is rebuilt
            ' in the new units.
            SwitchUnits(Value)
            Recalculate()
        End Set
    End Property

    Public Sub SwitchUnits(ByVal Value As ciUnits)

        ' When the units are unchanged nothing is converted, so repeated calls do not scale twice.
        If Value = Units Then Exit Sub

        m_intUnits = Value

        ' m_intUnits already holds the new value here, so Inches means converting from millimetres
        ' by dividing by 25.4; 50.8 becomes 2. Only A, B, backlash, thickness and bore are
        ' rescaled; the diametral pitch and the coefficients are left as they are.
        If Units = ciUnits.Inches Then
            m_dblA /= 25.4#
            m_dblB /= 25.4#
            m_dblBacklash /= 25.4#
            m_dblThickness /= 25.4#
            dblBore(Me) /= 25.4
        Else
            m_dblA *= 25.4#
            m_dblB *= 25.4#
            m_dblBacklash *= 25.4#
            m_dblThickness *= 25.4#
            dblBore(Me) *= 25.4#
        End If

    End Sub

#End Region

End Class
