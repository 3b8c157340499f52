Imports System.Math

''' <summary>
''' Groove profiles of synchronous belt pulleys with curvilinear teeth (ISO 13050 system H, the
''' HTD pulleys, and system R, the modified curvilinear GT pulleys). A groove is built in mm from
''' its depth below the outside circle, the radius of its bottom arc and the tip radius where it
''' meets the outside circle: bottom arc about a centre on the groove axis, flanks parallel to the
''' axis, tip arcs tangent to flank and outside circle.
''' </summary>
Partial Public Module Formulas

    ''' <summary>Groove data in mm: depth, bottom radius, tip radius.</summary>
    Private Function GrooveData(ByVal myPitch As BeltPitch, ByRef hg As Double, ByRef r1 As Double, ByRef rt As Double) As Boolean
        Select Case myPitch
            Case BeltPitch.HTD_3mm : hg = 1.14 : r1 = 0.86 : rt = 0.3
            Case BeltPitch.HTD_5mm : hg = 2.06 : r1 = 1.49 : rt = 0.43
            Case BeltPitch.HTD_8mm, BeltPitch.HTS_8mm : hg = 3.38 : r1 = 2.59 : rt = 0.69
            Case BeltPitch.HTD_14mm, BeltPitch.HTS_14mm : hg = 6.02 : r1 = 4.55 : rt = 1.22
            Case BeltPitch.Gates_PowerGrip_GT_2mm : hg = 0.75 : r1 = 0.555 : rt = 0.15
            Case BeltPitch.Gates_PowerGrip_GT_3mm : hg = 1.14 : r1 = 0.85 : rt = 0.25
            Case BeltPitch.Gates_PowerGrip_GT_5mm : hg = 1.93 : r1 = 1.44 : rt = 0.4
            Case BeltPitch.Gates_PowerGrip_GT_8mm, BeltPitch.Gates_PolyChain_GT_8mm : hg = 3.3 : r1 = 2.4 : rt = 0.7
            Case BeltPitch.Gates_PowerGrip_GT_14mm, BeltPitch.Gates_PolyChain_GT_14mm : hg = 5.8 : r1 = 4.3 : rt = 1.2
            Case BeltPitch.Gates_PowerGrip_GT_20mm : hg = 8.3 : r1 = 6.1 : rt = 1.6
            Case Else : Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Key points of the groove in mm, groove on the +X axis, outside radius Ro: 0 bottom arc
    ''' centre, 1 and 5 bottom arc ends (+y, -y), 2 and 6 flank ends at the tip arcs, 4 and 8 tip
    ''' arc centres, 3 and 7 where the tip arcs meet the outside circle.
    ''' </summary>
    Private Function GroovePoints(ByVal Ro As Double, ByVal hg As Double, ByVal r1 As Double, ByVal rt As Double) As Double(,)
        Dim p(8, 1) As Double
        Dim cx As Double = Ro - hg + r1
        Dim yt As Double = r1 + rt
        Dim xt As Double = Sqrt(Max(0, (Ro - rt) ^ 2 - yt ^ 2))
        If xt < cx Then xt = cx
        p(0, 0) = cx : p(0, 1) = 0
        p(1, 0) = cx : p(1, 1) = r1
        p(2, 0) = xt : p(2, 1) = r1
        p(4, 0) = xt : p(4, 1) = yt
        Dim k As Double = Ro / Sqrt(xt * xt + yt * yt)
        p(3, 0) = xt * k : p(3, 1) = yt * k
        For i As Integer = 1 To 4
            p(i + 4, 0) = p(i, 0) : p(i + 4, 1) = -p(i, 1)
        Next
        Return p
    End Function

    ''' <summary>
    ''' The groove as flat (radial, tangential) pairs in the pulley's units, from the outside
    ''' circle below the axis round the bottom to the outside circle above it.
    ''' </summary>
    Private Function GrooveArray(ByVal GB As GearBelt, ByVal hg As Double, ByVal r1 As Double, ByVal rt As Double) As Double()
        Dim Ro As Double = GB.dblBlankOD / 2 : If GB.Inch = 1 Then Ro *= 25.4
        Dim p(,) As Double = GroovePoints(Ro, hg, r1, rt)
        Dim half As New List(Of Double())
        ' Tip arc from the outside circle to the flank, flank, bottom arc to the axis (y above 0).
        Dim aStart As Double = Atan2(p(3, 1) - p(4, 1), p(3, 0) - p(4, 0)), aEnd As Double = -PI / 2
        For k As Integer = 0 To 8
            Dim a As Double = aStart + (aEnd - aStart) * k / 8
            half.Add({p(4, 0) + rt * Cos(a), p(4, 1) + rt * Sin(a)})
        Next
        For k As Integer = 0 To 16
            Dim a As Double = PI / 2 + PI / 2 * k / 16
            half.Add({p(0, 0) + r1 * Cos(a), p(0, 1) + r1 * Sin(a)})
        Next
        Dim pts As New List(Of Double)
        For k As Integer = 0 To half.Count - 1
            pts.Add(half(k)(0)) : pts.Add(-half(k)(1))
        Next
        For k As Integer = half.Count - 2 To 0 Step -1
            pts.Add(half(k)(0)) : pts.Add(half(k)(1))
        Next
        Dim arr() As Double = pts.ToArray()
        If GB.Inch = 1 Then
            For i As Integer = 0 To arr.Length - 1 : arr(i) /= 25.4 : Next
        End If
        Return arr
    End Function

    ''' <summary>ISO 13050 system H (HTD) groove of the pulley as flat (radial, tangential) pairs.</summary>
    Public Sub Get_ISO_13050_System_H_ToothPoints(ByVal GB As GearBelt, ByRef myArray() As Double)
        Dim hg, r1, rt As Double
        If Not GrooveData(GB.Belt_Pitch, hg, r1, rt) Then myArray = New Double() {} : Exit Sub
        myArray = GrooveArray(GB, hg, r1, rt)
    End Sub

    ''' <summary>ISO 13050 system R (modified curvilinear GT) groove as flat (radial, tangential) pairs.</summary>
    Public Sub Get_ISO_13050_System_R_ToothPoints(ByVal GB As GearBelt, ByRef myArray() As Double)
        Dim hg, r1, rt As Double
        If Not GrooveData(GB.Belt_Pitch, hg, r1, rt) Then myArray = New Double() {} : Exit Sub
        myArray = GrooveArray(GB, hg, r1, rt)
    End Sub

    ''' <summary>
    ''' The nine key points of an HTD groove (see GroovePoints) in the pulley's units: rows 0, 4
    ''' and 8 are arc centres.
    ''' </summary>
    Public Sub GetHTDToothPoints(ByVal GB As GearBelt, ByRef dblP(,) As Double)
        Dim hg, r1, rt As Double
        If Not GrooveData(GB.Belt_Pitch, hg, r1, rt) Then Exit Sub
        Dim Ro As Double = GB.dblBlankOD / 2 : If GB.Inch = 1 Then Ro *= 25.4
        Dim p(,) As Double = GroovePoints(Ro, hg, r1, rt)
        Dim f As Double = IIf(GB.Inch = 1, 1 / 25.4, 1)
        For i As Integer = 0 To 8
            dblP(i, 0) = p(i, 0) * f : dblP(i, 1) = p(i, 1) * f
        Next
    End Sub

    ''' <summary>
    ''' The PolyChain GT groove as 23 points (x across, y radial), the groove opening along +Y,
    ''' from the outside circle at +x round the bottom to the outside circle at -x.
    ''' </summary>
    Public Sub GetTypeRToothPoints(ByVal GB As GearBelt, ByRef dblR(,) As Double)
        Dim arr() As Double = Nothing
        Get_ISO_13050_System_R_ToothPoints(GB, arr)
        If arr.Length < 4 Then Exit Sub
        ' Resample the outline to 23 points evenly spaced along its length.
        Dim n As Integer = arr.Length \ 2
        Dim cum(n - 1) As Double
        For i As Integer = 1 To n - 1
            cum(i) = cum(i - 1) + Sqrt((arr(2 * i) - arr(2 * i - 2)) ^ 2 + (arr(2 * i + 1) - arr(2 * i - 1)) ^ 2)
        Next
        Dim j As Integer = 1
        For k As Integer = 0 To 22
            Dim s As Double = cum(n - 1) * k / 22
            While j < n - 1 AndAlso cum(j) < s : j += 1 : End While
            Dim t As Double = IIf(cum(j) > cum(j - 1), (s - cum(j - 1)) / (cum(j) - cum(j - 1)), 0)
            Dim rad As Double = arr(2 * j - 2) + (arr(2 * j) - arr(2 * j - 2)) * t
            Dim tan As Double = arr(2 * j - 1) + (arr(2 * j + 1) - arr(2 * j - 1)) * t
            dblR(k, 0) = -tan : dblR(k, 1) = rad
        Next
    End Sub

End Module
