' Writes line and arc geometry from a sketch's entity collection to a minimal DXF text file, and
' adds spline teeth to a CAD part's sketch. DrawTeethDXF and DrawSketchDXF get a path from a
' shared save dialog, open one TextWriter and write the ENTITIES section header. They then pass
' each entity to DrawDxfLine or DrawDxfArc, which append group-code/value line pairs to that same
' writer. The callers write the closing ENDSEC/EOF and close the file, so the helpers must only be
' called between the header and the close. DrawSketchLegacyToothSW builds sketch segments from
' SplineCI entries and returns the named sketch.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.Windows.Forms

Partial Module CadRoutines
    ''' <summary>
    ''' Writes every line and arc of the sketch once per tooth, each copy rotated about the origin
    ''' by a multiple of 360/intNumberOfTeeth, so one drawn tooth becomes the full gear outline.
    ''' </summary>
    Sub DrawTeethDXF(ByVal mySketch As SketchCI, ByVal intNumberOfTeeth As Short)
        'Draws the teeth Of a gear As a DXF file
        Dim PartNameDXF As String = ""
        DefaultGTX.objGearTeq.SaveFileDialog1.FileName = PartNameDXF
        DefaultGTX.objGearTeq.SaveFileDialog1.CheckFileExists = False
        DefaultGTX.objGearTeq.SaveFileDialog1.Filter = "GearTrax DXF Files *.DXF|*.DXF"
        DefaultGTX.objGearTeq.SaveFileDialog1.FilterIndex = 2

        If DefaultGTX.objGearTeq.SaveFileDialog1.ShowDialog = DialogResult.OK Then
            PartNameDXF = DefaultGTX.objGearTeq.SaveFileDialog1.FileName
            Dim mySW As TextWriter
            mySW = Nothing
            Try
                ' If the file cannot be created, the user is told and nothing is written.
                mySW = File.CreateText(PartNameDXF)
            Catch ex As Exception
                MessageBox.Show("The DXF file Is Not available for writing.", "GearTrax", MessageBoxButtons.OK)
                Exit Sub
            End Try
            ' DXF is read as alternating group-code and value lines, so the line ending is fixed
            ' to CR LF rather than left to the writer's default.
            mySW.NewLine = vbCrLf
            ' Only an ENTITIES section is written, with no HEADER or TABLES, so the layer "Tooth"
            ' is referenced without being defined.
            mySW.WriteLine(" 0")
            mySW.WriteLine("SECTION")
            mySW.WriteLine(" 2")
            mySW.WriteLine("ENTITIES")

            Dim mEntity As Object
            Dim mColSketch As Collection
            mColSketch = mySketch.Entities
            Dim DegreesToRotate As Single
            ' The end is one step short of a full turn, so the last copy lands on 360 - step
            ' rather than repeating the copy at 0. The extra 0.0001 keeps Single rounding from
            ' dropping that last copy. With 4 teeth the step is 90, the end is 270.0001, and the
            ' loop runs 0, 90, 180, 270 for four copies.
            DegreesToRotate = 360.0001 - (360 / intNumberOfTeeth)
            Dim mStepDegrees As Single = 360 / intNumberOfTeeth
            Dim tempXs As Double
            Dim tempYs As Double
            Dim tempXe As Double
            Dim tempYe As Double
            Dim XcDraw As Double
            Dim YcDraw As Double
            For radAngle As Single = 0 To DegreesToRotate Step mStepDegrees

                For Each mEntity In mColSketch
                    If TypeOf mEntity Is LineCI Then
                        With CType(mEntity, LineCI)
                            ' The endpoints are copied into locals, and the rotated locals, not
                            ' the entity's own fields, are what gets written.
                            tempXs = .Xs
                            tempYs = .Ys
                            tempXe = .Xe
                            tempYe = .Ye
                            RotatePointDBL(tempXs, tempYs, 0.0#, 0.0#, radAngle)
                            RotatePointDBL(tempXe, tempYe, 0.0#, 0.0#, radAngle)
                            ' Coordinates are rounded to 6 decimals before being written.
                            DrawDxfLine(Math.Round(tempXs, 6), Math.Round(tempYs, 6), Math.Round(tempXe, 6), Math.Round(tempYe, 6), "Tooth", mySW)
                        End With
                    ElseIf TypeOf mEntity Is ArcByCSECI Then
                        With CType(mEntity, ArcByCSECI)
                            tempXs = .Xs
                            tempYs = .Ys
                            tempXe = .Xe
                            tempYe = .Ye
                            XcDraw = .Xc
                            YcDraw = .Yc
                            RotatePointDBL(tempXs, tempYs, 0.0#, 0.0#, radAngle)
                            RotatePointDBL(tempXe, tempYe, 0.0#, 0.0#, radAngle)
                            RotatePointDBL(XcDraw, YcDraw, 0.0#, 0.0#, radAngle)
                            ' A DXF arc always runs counterclockwise from its start angle (50) to
                            ' its end angle (51). Direction 1 passes start and end unchanged, and
                            ' any other value swaps them so the written arc spans the same curve.
                            If .Direction = 1 Then
                                DrawDxfArc(XcDraw, YcDraw, tempXs, tempYs, tempXe, tempYe, "Tooth", mySW)
                            Else
                                DrawDxfArc(XcDraw, YcDraw, tempXe, tempYe, tempXs, tempYs, "Tooth", mySW)
                            End If
                        End With
                    End If
                Next
            Next
            ' Closes the ENTITIES section and marks the end of the file. The writer is flushed and
            ' closed before the file is offered to another program.
            mySW.WriteLine(" 0")
            mySW.WriteLine("ENDSEC")
            mySW.WriteLine(" 0")
            mySW.WriteLine("EOF")
            mySW.WriteLine("")
            mySW.Flush()
            mySW.Close()

            ' Process.Start on a file path opens it with the program associated with its
            ' extension. Any failure there is swallowed, since the file itself was already
            ' written.
            If MessageBox.Show(PartNameDXF & " was created.  Would you Like to open the file in the default DXF program?", "GearTrax", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                Try
                    System.Diagnostics.Process.Start(PartNameDXF) 'opens the file in the default DXF program
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same output as DrawTeethDXF but with a single, unrotated copy of the entities.
    ''' </summary>
    Sub DrawSketchDXF(ByVal mySketch As SketchCI)
        'Draws the entities of a sketch as a DXF file
        Dim PartNameDXF As String = ""
        DefaultGTX.objGearTeq.SaveFileDialog1.FileName = PartNameDXF
        DefaultGTX.objGearTeq.SaveFileDialog1.CheckFileExists = False
        DefaultGTX.objGearTeq.SaveFileDialog1.Filter = "GearTrax DXF Files *.DXF|*.DXF"
        DefaultGTX.objGearTeq.SaveFileDialog1.FilterIndex = 2
        If DefaultGTX.objGearTeq.SaveFileDialog1.ShowDialog = DialogResult.OK Then
            PartNameDXF = DefaultGTX.objGearTeq.SaveFileDialog1.FileName
            Dim mySW As TextWriter
            mySW = Nothing
            Try
                mySW = File.CreateText(PartNameDXF)
            Catch ex As Exception
                MessageBox.Show("The DXF file Is Not available for writing.", "GearTrax", MessageBoxButtons.OK)
                Exit Sub
            End Try
            If mySW Is Nothing Then
                MessageBox.Show("File is nothing")
                Exit Sub
            End If
            mySW.NewLine = vbCrLf
            mySW.WriteLine(" 0")
            mySW.WriteLine("SECTION")
            mySW.WriteLine(" 2")
            mySW.WriteLine("ENTITIES")

            Dim mEntity As Object
            Dim mColSketch As Collection
            mColSketch = mySketch.Entities

            For Each mEntity In mColSketch
                If TypeOf mEntity Is LineCI Then
                    With CType(mEntity, LineCI)
                        ' Lines are rounded to 6 decimals, but the arcs below are written with
                        ' their raw values.
                        DrawDxfLine(Math.Round(.Xs, 6), Math.Round(.Ys, 6), Math.Round(.Xe, 6), Math.Round(.Ye, 6), "Tooth", mySW)
                    End With
                ElseIf TypeOf mEntity Is ArcByCSECI Then
                    With CType(mEntity, ArcByCSECI)

                        If .Direction = 1 Then
                            DrawDxfArc(.Xc, .Yc, .Xs, .Ys, .Xe, .Ye, "Tooth", mySW)
                        Else
                            DrawDxfArc(.Xc, .Yc, .Xe, .Ye, .Xs, .Ys, "Tooth", mySW)
                        End If
                    End With
                End If
            Next

            mySW.WriteLine(" 0")
            mySW.WriteLine("ENDSEC")
            mySW.WriteLine(" 0")
            mySW.WriteLine("EOF")
            mySW.WriteLine("")
            mySW.Flush()
            mySW.Close()

            If MessageBox.Show(PartNameDXF & " was created.  Would you Like to open the file in the default DXF program?", "GearTrax", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                Try
                    System.Diagnostics.Process.Start(PartNameDXF) 'opens the file in the default DXF program
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes one LINE entity: group 8 is the layer, 10/20 the start point and 11/21 the end point.
    ''' ToString follows the current culture, so a decimal comma is replaced by a point, turning 1,5
    ''' into 1.5.
    ''' </summary>
    Public Sub DrawDxfLine(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Layer As String, ByVal mySW As TextWriter)
        '*** Ignore Z

        mySW.WriteLine(" 0")
        mySW.WriteLine("LINE")
        mySW.WriteLine("8")
        mySW.WriteLine(Layer)
        mySW.WriteLine("10")
        mySW.WriteLine(" " & Replace(X1.ToString, ",", "."))
        mySW.WriteLine("20")
        mySW.WriteLine(" " & Replace(Y1.ToString, ",", "."))
        mySW.WriteLine("11")
        mySW.WriteLine(" " & Replace(X2.ToString, ",", "."))
        mySW.WriteLine("21")
        mySW.WriteLine(" " & Replace(Y2.ToString, ",", "."))
    End Sub

    ''' <summary>
    ''' db1 is a flat list of x, y pairs. A length of 6 gives i = 0, 2, 4 and three vertices, an odd
    ''' trailing value is skipped, and an empty array gives a polyline with no vertices.
    ''' </summary>
    Sub CreateDXF_Spline(ByVal db1 As Double(), ByVal Layer As String, ByVal mySW As TextWriter)
        ' A polyline through the x, y pairs of db1: one VERTEX per point, ended by SEQEND.
        mySW.WriteLine(" 0")
        mySW.WriteLine("POLYLINE")
        mySW.WriteLine("8")
        mySW.WriteLine(Layer)
        ' Group 66 = 1 tells that vertices follow.
        mySW.WriteLine("66")
        mySW.WriteLine(" 1")
        ' The polyline's own 10/20 point is written as 0, 0; the real points are carried only by
        ' the VERTEX entries.
        mySW.WriteLine("10")
        mySW.WriteLine(" 0")
        mySW.WriteLine("20")
        mySW.WriteLine(" 0")
        For i As Integer = 0 To db1.Length - 2 Step 2
            mySW.WriteLine(" 0")
            mySW.WriteLine("VERTEX")
            mySW.WriteLine("8")
            mySW.WriteLine(Layer)
            mySW.WriteLine("10")
            mySW.WriteLine(" " & Replace(db1(i).ToString, ",", "."))
            mySW.WriteLine("20")
            mySW.WriteLine(" " & Replace(db1(i + 1).ToString, ",", "."))
        Next
        mySW.WriteLine(" 0")
        mySW.WriteLine("SEQEND")
        mySW.WriteLine("8")
        mySW.WriteLine(Layer)
    End Sub

    ''' <summary>
    ''' Writes one CIRCLE entity with centre in 10/20 and radius in 40. Str always uses a decimal
    ''' point, so the Replace makes no change here.
    ''' </summary>
    Public Sub DrawDxfCircle(ByVal X As Double, ByVal Y As Double, ByVal Radius As Double, ByVal Layer As String, ByVal mySW As TextWriter)
        '*** Ignore Z

        mySW.WriteLine(" 0")
        mySW.WriteLine("CIRCLE")
        mySW.WriteLine("8")
        mySW.WriteLine(Layer)
        mySW.WriteLine("10")
        mySW.WriteLine(" " & Replace(Str(X), ",", "."))
        mySW.WriteLine("20")
        mySW.WriteLine(" " & Replace(Str(Y), ",", "."))
        mySW.WriteLine("40")
        mySW.WriteLine(" " & Replace(Str(Radius), ",", "."))
    End Sub


    ''' <summary>
    ''' The radius is the distance from the centre to the start point. The end point only supplies
    ''' its angle, so an end point off that radius does not change the arc's size. For centre (0,0)
    ''' and start (3,4) the radius is 5. Both angles come from CalculateLineAngle measured from the
    ''' centre.
    ''' </summary>
    Public Sub DrawDxfArc(ByVal Xc As Double, ByVal Yc As Double, ByVal Xs As Double, ByVal Ys As Double, ByVal Xe As Double, ByVal Ye As Double, ByVal Layer As String, ByVal mySW As TextWriter)

        Dim Radius As Double
        Radius = Sqrt(((Xc - Xs) ^ 2) + ((Yc - Ys) ^ 2))
        mySW.WriteLine(" 0")
        mySW.WriteLine("ARC")
        mySW.WriteLine("8")
        mySW.WriteLine(Layer)
        mySW.WriteLine("10")
        mySW.WriteLine(" " & Replace(Str(Xc), ",", "."))
        mySW.WriteLine("20")
        mySW.WriteLine(" " & Replace(Str(Yc), ",", "."))
        mySW.WriteLine("40")
        mySW.WriteLine(" " & Replace(Str(Radius), ",", "."))
        mySW.WriteLine("100")
        mySW.WriteLine("AcDbArc")
        mySW.WriteLine("50")
        Dim StartAngle As Double
        StartAngle = CalculateLineAngle(Xc, Yc, Xs, Ys)
        mySW.WriteLine(" " & Replace(Str(StartAngle), ",", "."))
        mySW.WriteLine("51")
        Dim mEndAngle As Double
        mEndAngle = CalculateLineAngle(Xc, Yc, Xe, Ye)
        mySW.WriteLine(" " & Replace(Str(mEndAngle), ",", "."))

    End Sub

    ''' <summary>
    ''' Returns Nothing when there is no collection. Otherwise it uses the active sketch or inserts
    ''' a new one on the chosen plane, and adds a segment for each SplineCI entry. Entries of any
    ''' other type are skipped.
    ''' </summary>
    Public Function DrawSketchLegacyToothSW(ByVal objPart As Object, ByVal Col As Collection, ByVal mPlane As PlanesCI, ByVal objPlane As Object, ByRef objRevolveEntity As Object, ByVal strName As String, ByVal mAxis As LineCI, ByVal mUnits As Double, ByVal RotateRad As Single, ByVal blnInternal As Boolean) As Object
        If Col Is Nothing Then Return Nothing
        Dim myDrawEntity As Object
        Dim objSketchSegment As Object
        'Add a spline gear tooth
        My.Forms.frmGearTrax.DrawStatusText("Creating " & strName)
        Dim arySketchSegs(Col.Count) As SldWorks.SketchSegment
        Dim mSketch As Object = New Object
        If mPlane = PlanesCI.ActiveSketch Then
            mSketch = objPlane
        Else
            mSketch = InsertNewSketch(objPart, mPlane, objPlane)
        End If
        For Each myDrawEntity In Col
            If TypeOf myDrawEntity Is SplineCI Then
                With CType(myDrawEntity, SplineCI)
                    objSketchSegment = New Object

                    ' A 2D spline is built as a series of arcs only when the tooth-creation option
                    ' asks for arcs; every other case goes through CreateSplineCI.
                    If .Is2d And objOptions.Tooth_Creation = Options.enmToothCreation.With_Arcs Then
                        objSketchSegment = CreateSeriesofArcs(objPart, mSketch, .DB, mUnits, .Construction, objOptions.Constrain_Involute_Sketch, RotateRad)
                    Else
                        Dim intNumberOfDBPoints As Short
                        ' Only the first quarter of DB is copied. A length of 40 gives 40/4 - 1 =
                        ' 9, so mDB holds indexes 0 to 9, ten values. A length that is not a
                        ' multiple of 4 is rounded when converted to Short.
                        intNumberOfDBPoints = (.DB.Length / 4) - 1
                        Dim mDB(intNumberOfDBPoints) As Double
                        Dim i As Short
                        For i = 0 To intNumberOfDBPoints
                            mDB(i) = .DB(i)
                        Next
                        objSketchSegment = CreateSplineCI(objPart, mSketch, .intSplineNumber,
                         .dblSimplify, mDB, mUnits, .Is2d, .Construction,
                         objOptions.Constrain_Involute_Sketch, RotateRad)
                    End If
                End With
            End If
        Next
        ' The name is set once, after all segments are added, and the sketch is returned whether
        ' or not any spline was found.
        SetName(mSketch, strName)
        Return mSketch
    End Function

End Module
