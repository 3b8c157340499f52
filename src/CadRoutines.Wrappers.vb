Imports System.IO
Imports SwConst

''' <summary>
''' The routines that reach the CAD system's API: the application, documents, sketches and their
''' entities, relations and dimensions, reference geometry, features, custom properties and the
''' placing and mating of assembly components. Lengths arrive in the component's units and are
''' multiplied by the scale factor (mUnits, ScaleFactor) to give metres, the API's unit.
''' </summary>
Partial Module CadRoutines

    ''' <summary>The unit a CAD scale factor converts to.</summary>
    Public Enum CadUnits
        ciM = 0
        ciMM = 1
        ciInch = 2
    End Enum

    ''' <summary>The assembly being built by CreateAll.</summary>
    Public objCadAssy As Object

#Region "Application and documents"
    ''' <summary>The running CAD application, or Nothing when it cannot be reached (the callers tell the user).</summary>
    Public Function GetCAD() As SldWorks.SldWorks
        Try
            Return CType(GetObject(, "SldWorks.Application"), SldWorks.SldWorks)
        Catch
        End Try
        Try
            Return CType(CreateObject("SldWorks.Application"), SldWorks.SldWorks)
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>The major revision of the CAD application (16 for the 2008 release and so on).</summary>
    Public Function swRevisionNumber(ByVal objCad As Object) As Integer
        Return CInt(Val(CStr(objCad.RevisionNumber())))
    End Function

    Private Sub SetDocumentUnits(ByVal objDoc As Object, ByVal strUnits As String)
        If Trim(strUnits).ToLowerInvariant = "mm" Then
            objDoc.SetUnits(CInt(swLengthUnit_e.swMM), 1, 4, 2, False)
        Else
            objDoc.SetUnits(CInt(swLengthUnit_e.swINCHES), 1, 4, 4, False)
        End If
    End Sub

    ''' <summary>Starts a part from the default part template, in inches or millimetres ("mm"). Nothing when it fails.</summary>
    Public Function StartNewPart(ByVal objCad As Object, ByVal strUnits As String) As SldWorks.PartDoc
        If objCad Is Nothing Then Return Nothing
        Dim objPart = TryCast(objCad.NewDocument(objCad.GetUserPreferenceStringValue(CInt(swUserPreferenceStringValue_e.swDefaultTemplatePart)), 0, 0.0#, 0.0#), SldWorks.PartDoc)
        If objPart IsNot Nothing Then SetDocumentUnits(objPart, strUnits)
        Return objPart
    End Function

    ''' <summary>Starts an assembly from the default assembly template. Nothing when it fails.</summary>
    Public Function StartNewAssembly(ByVal objCad As Object, ByVal strUnits As String) As Object
        If objCad Is Nothing Then Return Nothing
        Dim objAssy = TryCast(objCad.NewDocument(objCad.GetUserPreferenceStringValue(CInt(swUserPreferenceStringValue_e.swDefaultTemplateAssembly)), 0, 0.0#, 0.0#), SldWorks.AssemblyDoc)
        If objAssy IsNot Nothing Then SetDocumentUnits(objAssy, strUnits)
        Return objAssy
    End Function

    Private Function SaveDocument(ByVal objDoc As Object, ByVal strFile As String, ByVal strExtension As String) As Boolean
        If objDoc Is Nothing OrElse strFile = "" Then Return False
        If Path.GetExtension(strFile) = "" Then strFile &= strExtension
        frmGearTrax.DrawStatusText("Saving " & strFile)
        Return objDoc.SaveAs3(strFile, 0, CInt(swSaveAsOptions_e.swSaveAsOptions_Silent)) = 0
    End Function

    ''' <summary>
    ''' Saves the part under strFile (the part extension is added when it has none). True when saved.
    ''' A part of a saved assembly keeps its .gtx path as the file property "GearTrax File" (read by LinkGTX).
    ''' </summary>
    Public Function SaveCadPart(ByVal objPart As Object, ByVal strFile As String) As Boolean
        If objPart IsNot Nothing AndAlso objAssemblyGearTeq.strAssyPath <> "" Then objPart.CustomInfo("GearTrax File") = objAssemblyGearTeq.strFullAssyName
        Return SaveDocument(objPart, strFile, strPartExtension)
    End Function

    Public Function SaveCadAssembly(ByVal objAssy As Object, ByVal strFile As String) As Boolean
        Return SaveDocument(objAssy, strFile, strAssemblyExtension)
    End Function

    ''' <summary>
    ''' Before a model is built: keeps the dimension-input and automatic-relation settings in
    ''' m_SaveState and the fully constrained sketch mode, then turns them off so that no dimension
    ''' dialog opens and no relation is guessed while the program draws.
    ''' </summary>
    Public Sub SaveStates(ByVal objCad As Object, ByVal objPart As Object, ByRef Success As Boolean)
        Success = False
        If objCad Is Nothing OrElse objPart Is Nothing Then Return
        m_SaveState = If(objCad.GetUserPreferenceToggle(CInt(swUserPreferenceToggle_e.swInputDimValOnCreate)), 1, 0) +
                      If(objCad.GetUserPreferenceToggle(CInt(swUserPreferenceToggle_e.swSketchAutomaticRelations)), 2, 0)
        m_blnFullyConstrainedSketchMode = objCad.GetUserPreferenceToggle(CInt(swUserPreferenceToggle_e.swFullyConstrainedSketchMode))
        objCad.SetUserPreferenceToggle(CInt(swUserPreferenceToggle_e.swInputDimValOnCreate), False)
        objCad.SetUserPreferenceToggle(CInt(swUserPreferenceToggle_e.swSketchAutomaticRelations), False)
        objCad.SetUserPreferenceToggle(CInt(swUserPreferenceToggle_e.swFullyConstrainedSketchMode), False)
        Success = True
    End Sub

    ''' <summary>Puts back what SaveStates kept and rebuilds the part.</summary>
    Public Sub RestoreStates(ByVal objCad As Object, ByVal objPart As Object)
        If objCad Is Nothing Then Return
        objCad.SetUserPreferenceToggle(CInt(swUserPreferenceToggle_e.swInputDimValOnCreate), (m_SaveState And 1) <> 0)
        objCad.SetUserPreferenceToggle(CInt(swUserPreferenceToggle_e.swSketchAutomaticRelations), (m_SaveState And 2) <> 0)
        objCad.SetUserPreferenceToggle(CInt(swUserPreferenceToggle_e.swFullyConstrainedSketchMode), m_blnFullyConstrainedSketchMode)
        If objPart IsNot Nothing Then objPart.EditRebuild3()
    End Sub

    Public Sub SetToIsometricView()
        Dim objDoc As Object = If(objCAD Is Nothing, Nothing, objCAD.ActiveDoc)
        If objDoc Is Nothing Then Return
        objDoc.ShowNamedView2("*Isometric", CInt(swStandardViews_e.swIsometricView))
        objDoc.ViewZoomtofit2()
    End Sub

    Public Sub SetToHiddenEdgeRendering()
        Dim objDoc As Object = If(objCAD Is Nothing, Nothing, objCAD.ActiveDoc)
        If objDoc IsNot Nothing Then objDoc.ViewDisplayHiddenremoved()
    End Sub

    ''' <summary>The scale from the component's length unit to the given CAD unit (the component's Inch is 1 for inch, 25.4 for millimetre parts).</summary>
    Public Function CadScale(ByVal objComponent As Object, ByVal enmUnits As CadUnits) As Double
        Dim dblInch As Double = objComponent.Inch
        If dblInch = 0 Then dblInch = 1
        Select Case enmUnits
            Case CadUnits.ciMM : Return 25.4 / dblInch
            Case CadUnits.ciInch : Return 1 / dblInch
            Case Else : Return 0.0254 / dblInch
        End Select
    End Function

    ''' <summary>The factor from the component's units to metres, for positions in an assembly.</summary>
    Public Function GetCadScaling(ByVal objComponent As Object) As Double
        Return CadScale(objComponent, CadUnits.ciM)
    End Function
#End Region

#Region "Planes, axes and features found by name"
    ''' <summary>The name of a standard plane (the Front Plane for any plane that is no standard one).</summary>
    Public Function strPlane(ByVal objPart As Object, ByVal intPlane As Short) As String
        Dim blnAssy As Boolean = TypeOf objPart Is SldWorks.AssemblyDoc
        Select Case CType(intPlane, PartFeaturesALL.PlanesCI)
            Case PartFeaturesALL.PlanesCI.Top : Return If(blnAssy, strTopPlaneAssy, strTopPlanePart)
            Case PartFeaturesALL.PlanesCI.Right : Return If(blnAssy, strRightPlaneAssy, strRightPlanePart)
            Case Else : Return If(blnAssy, strFrontPlaneAssy, strFrontPlanePart)
        End Select
    End Function

    Public Function GetPlaneObjectByName(ByVal objPart As Object, ByVal strName As String) As Object
        Return objPart.FeatureByName(strName)
    End Function

    ''' <summary>The name of the newest feature in the part's tree.</summary>
    Public Function GetLastSWFeature(ByVal objPart As Object) As String
        Dim objFeat As Object = objPart.FeatureByPositionReverse(0)
        If objFeat Is Nothing Then Return ""
        Return objFeat.Name
    End Function

    ''' <summary>The sketch origin point, to dimension or relate entities to.</summary>
    Public Function GetOrigin(ByVal objPart As Object) As Object
        objPart.ClearSelection2(True)
        If Not objPart.Extension.SelectByID2("Point1@Origin", "EXTSKETCHPOINT", 0, 0, 0, False, 0, Nothing, 0) Then Return Nothing
        GetOrigin = objPart.SelectionManager.GetSelectedObject6(1, -1)
        objPart.ClearSelection2(True)
    End Function

    Private Function SelectPlane(ByVal objPart As Object, ByVal mPlane As PartFeaturesALL.PlanesCI, ByVal blnAppend As Boolean, ByVal intMark As Integer) As Boolean
        Return objPart.Extension.SelectByID2(strPlane(objPart, CShort(mPlane)), "PLANE", 0, 0, 0, blnAppend, intMark, Nothing, 0)
    End Function

    ''' <summary>Names a sketch or feature (an empty name keeps the CAD system's own).</summary>
    Public Sub SetName(ByVal objFeature As Object, ByVal strName As String)
        If objFeature IsNot Nothing AndAlso strName <> "" Then objFeature.Name = strName
    End Sub

    ''' <summary>An axis through the origin normal to the plane: the line where the other two standard planes meet.</summary>
    Public Function CreateCadAxisAt00(ByVal objPart As Object, ByVal mPlane As PartFeaturesALL.PlanesCI) As Object
        objPart.ClearSelection2(True)
        Select Case mPlane
            Case PartFeaturesALL.PlanesCI.Top
                SelectPlane(objPart, PartFeaturesALL.PlanesCI.Front, False, 0) : SelectPlane(objPart, PartFeaturesALL.PlanesCI.Right, True, 0)
            Case PartFeaturesALL.PlanesCI.Right
                SelectPlane(objPart, PartFeaturesALL.PlanesCI.Front, False, 0) : SelectPlane(objPart, PartFeaturesALL.PlanesCI.Top, True, 0)
            Case Else
                SelectPlane(objPart, PartFeaturesALL.PlanesCI.Top, False, 0) : SelectPlane(objPart, PartFeaturesALL.PlanesCI.Right, True, 0)
        End Select
        If Not objPart.FeatureManager.InsertAxis2(True) Then Return Nothing
        Return objPart.FeatureByPositionReverse(0)
    End Function

    ''' <summary>The worm's axis for a worm wheel: where a plane dblDistance above the Top plane meets the Front plane.</summary>
    Public Function CreateCadAxisAtWorm(ByVal objPart As Object, ByVal dblDistance As Double, ByVal ScaleFactor As Double) As Object
        Dim objPlane As Object = CreatePlaneAtOffset(objPart, Nothing, PartFeaturesALL.PlanesCI.Top, dblDistance * ScaleFactor, dblDistance < 0, "WormAxisPlane")
        If objPlane Is Nothing Then Return Nothing
        objPart.ClearSelection2(True)
        objPlane.Select2(False, 0)
        SelectPlane(objPart, PartFeaturesALL.PlanesCI.Front, True, 0)
        If Not objPart.FeatureManager.InsertAxis2(True) Then Return Nothing
        CreateCadAxisAtWorm = objPart.FeatureByPositionReverse(0)
        SetName(CreateCadAxisAtWorm, "WormAxis")
    End Function

    ''' <summary>A plane offset dblOffset (metres) from objPlane, or from mPlane when objPlane is Nothing; blnFlip puts it on the other side.</summary>
    Public Function CreatePlaneAtOffset(ByVal objPart As Object, ByVal objPlane As Object, ByVal mPlane As PartFeaturesALL.PlanesCI, ByVal dblOffset As Double, ByVal blnFlip As Boolean, ByVal strName As String) As Object
        objPart.ClearSelection2(True)
        If objPlane IsNot Nothing Then objPlane.Select2(False, 0) Else SelectPlane(objPart, mPlane, False, 0)
        Dim intConstraint As Integer = swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Distance
        If blnFlip Then intConstraint += swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_OptionFlip
        CreatePlaneAtOffset = objPart.FeatureManager.InsertRefPlane(intConstraint, Math.Abs(dblOffset), 0, 0, 0, 0)
        SetName(CreatePlaneAtOffset, strName)
    End Function

    ''' <summary>A plane through the axis at dblAngle degrees to mPlane; a left hand turns it the other way.</summary>
    Public Function CreatePlaneAtAngle(ByVal objPart As Object, ByVal objAxis As Object, ByVal mPlane As PartFeaturesALL.PlanesCI, ByVal dblAngle As Double, ByVal enmHand As HelixDirection) As Object
        objPart.ClearSelection2(True)
        objAxis.Select2(False, 0)
        SelectPlane(objPart, mPlane, True, 1)
        Dim intAngle As Integer = swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Angle
        If enmHand = HelixDirection.Left_Hand Then intAngle += swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_OptionFlip
        Return objPart.FeatureManager.InsertRefPlane(CInt(swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Coincident), 0, intAngle, dblAngle * Math.PI / 180, 0, 0)
    End Function

    ''' <summary>A plane through the first three points of pts (x, y, z rows), made as points of a 3D sketch.</summary>
    Public Function CreatePlaneBy3Points(ByVal objPart As Object, ByVal pts(,) As Double, ByVal strName As String, ByVal mUnits As Double) As Object
        objPart.SketchManager.Insert3DSketch(True)
        Dim objPoints As New List(Of Object)
        For i = 0 To 2
            objPoints.Add(objPart.SketchManager.CreatePoint(pts(i, 0) * mUnits, pts(i, 1) * mUnits, pts(i, 2) * mUnits))
        Next
        objPart.SketchManager.Insert3DSketch(True)
        objPart.ClearSelection2(True)
        For Each objPoint In objPoints
            objPoint.Select4(True, Nothing)
        Next
        Dim intC As Integer = swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Coincident
        CreatePlaneBy3Points = objPart.FeatureManager.InsertRefPlane(intC, 0, intC, 0, intC, 0)
        SetName(CreatePlaneBy3Points, strName)
    End Function
#End Region

#Region "Sketches and their entities"
    ''' <summary>Opens a new sketch on objPlane, or on the plane mPlane names when objPlane is Nothing; returns the sketch.</summary>
    Public Function InsertNewSketch(ByVal objPart As Object, ByVal mPlane As PartFeaturesALL.PlanesCI, ByVal objPlane As Object) As Object
        DeactivateSketch(objPart)
        objPart.ClearSelection2(True)
        If objPlane IsNot Nothing Then objPlane.Select2(False, 0) Else SelectPlane(objPart, mPlane, False, 0)
        objPart.SketchManager.InsertSketch(True)
        Return objPart.SketchManager.ActiveSketch
    End Function

    ''' <summary>Closes the open sketch, if any.</summary>
    Public Sub DeactivateSketch(ByVal objPart As Object)
        If objPart IsNot Nothing AndAlso objPart.SketchManager.ActiveSketch IsNot Nothing Then objPart.SketchManager.InsertSketch(True)
    End Sub

    ''' <summary>Makes a segment construction geometry when asked and returns it.</summary>
    Private Function Finish(ByVal objSeg As Object, ByVal blnConstruction As Boolean) As Object
        If objSeg IsNot Nothing Then objSeg.ConstructionGeometry = blnConstruction
        Return objSeg
    End Function

    ''' <summary>A line; a start or end point given makes the line's end coincident with it.</summary>
    Public Function CreateLineCI(ByVal objPart As Object, ByVal objSk As Object, ByVal xs As Double, ByVal ys As Double, ByVal zs As Double, ByVal objStart As Object, ByVal xe As Double, ByVal ye As Double, ByVal ze As Double, ByVal objEnd As Object, ByVal mUnits As Double, ByVal blnConstruction As Boolean) As Object
        Dim objSeg As Object = objPart.SketchManager.CreateLine(xs * mUnits, ys * mUnits, zs * mUnits, xe * mUnits, ye * mUnits, ze * mUnits)
        If objSeg IsNot Nothing AndAlso objStart IsNot Nothing Then ConstraintCoincidentCI(objPart, objSk, objSeg.GetStartPoint2(), objStart)
        If objSeg IsNot Nothing AndAlso objEnd IsNot Nothing Then ConstraintCoincidentCI(objPart, objSk, objSeg.GetEndPoint2(), objEnd)
        Return Finish(objSeg, blnConstruction)
    End Function

    ''' <summary>An arc by centre, start and end; intDirection 1 counter-clockwise, -1 clockwise.</summary>
    Public Function CreateArcCI(ByVal objPart As Object, ByVal objSk As Object, ByVal xc As Double, ByVal yc As Double, ByVal zc As Double, ByVal xs As Double, ByVal ys As Double, ByVal zs As Double, ByVal objStart As Object, ByVal xe As Double, ByVal ye As Double, ByVal ze As Double, ByVal objEnd As Object, ByVal mUnits As Double, ByVal blnConstruction As Boolean, ByVal intDirection As Short) As Object
        Dim objSeg As Object = objPart.SketchManager.CreateArc(xc * mUnits, yc * mUnits, zc * mUnits, xs * mUnits, ys * mUnits, zs * mUnits, xe * mUnits, ye * mUnits, ze * mUnits, intDirection)
        If objSeg IsNot Nothing AndAlso objStart IsNot Nothing Then ConstraintCoincidentCI(objPart, objSk, objSeg.GetStartPoint2(), objStart)
        If objSeg IsNot Nothing AndAlso objEnd IsNot Nothing Then ConstraintCoincidentCI(objPart, objSk, objSeg.GetEndPoint2(), objEnd)
        Return Finish(objSeg, blnConstruction)
    End Function

    Public Function CreateCircleCI(ByVal objPart As Object, ByVal objSk As Object, ByVal xc As Double, ByVal yc As Double, ByVal zc As Double, ByVal dblDiameter As Double, ByVal mUnits As Double, ByVal blnConstruction As Boolean) As Object
        Return Finish(objPart.SketchManager.CreateCircleByRadius(xc * mUnits, yc * mUnits, zc * mUnits, dblDiameter / 2 * mUnits), blnConstruction)
    End Function

    ''' <summary>An ellipse on the origin, semi-axis dblA along x and dblB along y.</summary>
    Public Function CreateEllipseCI(ByVal objPart As Object, ByVal objSk As Object, ByVal dblA As Double, ByVal dblB As Double, ByVal mUnits As Double, ByVal blnConstruction As Boolean) As Object
        Return Finish(objPart.SketchManager.CreateEllipse(0.0#, 0.0#, 0.0#, dblA * mUnits, 0.0#, 0.0#, 0.0#, dblB * mUnits, 0.0#), blnConstruction)
    End Function

    ''' <summary>The points of DB (x, y pairs when bln2d, else x, y, z triples) in metres, turned clockwise by RotateRad about the origin as DrawSketch turns lines.</summary>
    Private Function SketchPoints(ByVal DB() As Double, ByVal bln2d As Boolean, ByVal mUnits As Double, ByVal RotateRad As Single) As List(Of Double())
        Dim intStep As Integer = If(bln2d, 2, 3)
        Dim colPts As New List(Of Double())
        For i = 0 To DB.Length - intStep Step intStep
            Dim x = DB(i), y = DB(i + 1), z = If(bln2d, 0.0#, DB(i + 2))
            colPts.Add({(x * Math.Cos(RotateRad) + y * Math.Sin(RotateRad)) * mUnits, (-x * Math.Sin(RotateRad) + y * Math.Cos(RotateRad)) * mUnits, z * mUnits})
        Next
        Return colPts
    End Function

    ''' <summary>
    ''' A spline through the points of DB; points nearer than dblSimplify (entity units) to the last
    ''' kept point are left out, the last point is always kept. blnConstrain fixes the spline.
    ''' </summary>
    Public Function CreateSplineCI(ByVal objPart As Object, ByVal objSk As Object, ByVal intSplineNumber As Short, ByVal dblSimplify As Double, ByVal DB() As Double, ByVal mUnits As Double, ByVal bln2d As Boolean, ByVal blnConstruction As Boolean, ByVal blnConstrain As Boolean, ByVal RotateRad As Single) As Object
        If DB Is Nothing Then Return Nothing
        Dim colPts = SketchPoints(DB, bln2d, mUnits, RotateRad)
        Dim colKept As New List(Of Double)
        Dim dblTol = dblSimplify * mUnits
        For i = 0 To colPts.Count - 1
            Dim p = colPts(i)
            If colKept.Count > 0 AndAlso i < colPts.Count - 1 AndAlso dblTol > 0 Then
                Dim n = colKept.Count
                If Math.Sqrt((p(0) - colKept(n - 3)) ^ 2 + (p(1) - colKept(n - 2)) ^ 2 + (p(2) - colKept(n - 1)) ^ 2) < dblTol Then Continue For
            End If
            colKept.AddRange(p)
        Next
        Dim objSeg As Object = Finish(objPart.SketchManager.CreateSpline(colKept.ToArray), blnConstruction)
        If objSeg IsNot Nothing AndAlso blnConstrain Then ConstraintFixedCI(objPart, objSk, objSeg)
        Return objSeg
    End Function

    ''' <summary>
    ''' Draws the 2D points of DB as a chain of arcs, each through three successive points (a line
    ''' where three points lie on a line, or for a last single step); the pieces are made tangent, or
    ''' fixed when blnConstrain. Returns the pieces.
    ''' </summary>
    Public Function CreateSeriesofArcs(ByVal objPart As Object, ByVal objSk As Object, ByVal DB() As Double, ByVal mUnits As Double, ByVal blnConstruction As Boolean, ByVal blnConstrain As Boolean, ByVal RotateRad As Single) As Collection
        Dim colSegs As New Collection
        If DB Is Nothing Then Return colSegs
        Dim p = SketchPoints(DB, True, mUnits, RotateRad)
        Dim i As Integer = 0
        Dim objLast As Object = Nothing
        While i < p.Count - 1
            Dim objSeg As Object
            If i + 2 < p.Count Then
                Dim a = p(i), b = p(i + 1), c = p(i + 2)
                Dim d = 2 * (a(0) * (b(1) - c(1)) + b(0) * (c(1) - a(1)) + c(0) * (a(1) - b(1)))
                If Math.Abs(d) < 0.000000000001 Then
                    objSeg = objPart.SketchManager.CreateLine(a(0), a(1), 0.0#, c(0), c(1), 0.0#)
                Else
                    Dim a2 = a(0) ^ 2 + a(1) ^ 2, b2 = b(0) ^ 2 + b(1) ^ 2, c2 = c(0) ^ 2 + c(1) ^ 2
                    Dim xc = (a2 * (b(1) - c(1)) + b2 * (c(1) - a(1)) + c2 * (a(1) - b(1))) / d
                    Dim yc = (a2 * (c(0) - b(0)) + b2 * (a(0) - c(0)) + c2 * (b(0) - a(0))) / d
                    ' The turn from a through b to c gives the arc's direction: counter-clockwise when positive.
                    Dim dblCross = (b(0) - a(0)) * (c(1) - b(1)) - (b(1) - a(1)) * (c(0) - b(0))
                    objSeg = objPart.SketchManager.CreateArc(xc, yc, 0.0#, a(0), a(1), 0.0#, c(0), c(1), 0.0#, CShort(If(dblCross > 0, 1, -1)))
                End If
                i += 2
            Else
                objSeg = objPart.SketchManager.CreateLine(p(i)(0), p(i)(1), 0.0#, p(i + 1)(0), p(i + 1)(1), 0.0#)
                i += 1
            End If
            Finish(objSeg, blnConstruction)
            If blnConstrain Then
                ConstraintFixedCI(objPart, objSk, objSeg)
            ElseIf objLast IsNot Nothing Then
                ConstraintTangentCI(objPart, objSk, objSeg, objLast)
            End If
            colSegs.Add(objSeg)
            objLast = objSeg
        End While
        Return colSegs
    End Function
#End Region

#Region "Sketch relations"
    ''' <summary>Selects the sketch items given (Nothing is passed over) and adds the relation between them.</summary>
    Private Sub AddRelation(ByVal objPart As Object, ByVal strRelation As String, ByVal ParamArray objItems() As Object)
        If objItems(0) Is Nothing Then Return
        objPart.ClearSelection2(True)
        For Each objItem In objItems
            If objItem IsNot Nothing Then objItem.Select4(True, Nothing)
        Next
        objPart.SketchAddConstraints(strRelation)
        objPart.ClearSelection2(True)
    End Sub

    Public Sub ConstraintFixedCI(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object)
        AddRelation(objPart, "sgFIXED", objSeg)
    End Sub
    Public Sub ConstraintHorizontalCI(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object)
        AddRelation(objPart, "sgHORIZONTAL2D", objSeg)
    End Sub
    Public Sub ConstraintVerticalCI(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object)
        AddRelation(objPart, "sgVERTICAL2D", objSeg)
    End Sub
    Public Sub ConstraintEqualCI(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object, ByVal objPartner As Object)
        AddRelation(objPart, "sgSAMELENGTH", objSeg, objPartner)
    End Sub
    Public Sub ConstraintParallelCI(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object, ByVal objPartner As Object)
        AddRelation(objPart, "sgPARALLEL", objSeg, objPartner)
    End Sub
    Public Sub ConstraintTangentCI(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object, ByVal objPartner As Object)
        AddRelation(objPart, "sgTANGENT", objSeg, objPartner)
    End Sub
    ''' <summary>Concentric with another entity, or (blnToSegment False) centred on the origin point given.</summary>
    Public Sub ConstraintConcentricCI(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object, ByVal objPartner As Object, ByVal blnToSegment As Boolean)
        AddRelation(objPart, If(blnToSegment, "sgCONCENTRIC", "sgCORADIAL"), objSeg, objPartner)
    End Sub
    Public Sub ConstraintCoincidentCI(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object, ByVal objPartner As Object)
        AddRelation(objPart, "sgCOINCIDENT", objSeg, objPartner)
    End Sub
    Public Sub ConstraintColinearCI(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object, ByVal objPartner As Object)
        AddRelation(objPart, "sgCOLINEAR", objSeg, objPartner)
    End Sub
    Public Sub ConstraintPerpendicularCI(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object, ByVal objPartner As Object)
        AddRelation(objPart, "sgPERPENDICULAR", objSeg, objPartner)
    End Sub
    Public Sub ConstraintMiddleCI(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object, ByVal objPartner As Object)
        AddRelation(objPart, "sgATMIDDLE", objSeg, objPartner)
    End Sub
    Public Sub ConstraintPierceCI(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object, ByVal objPartner As Object)
        AddRelation(objPart, "sgATPIERCE", objSeg, objPartner)
    End Sub
#End Region

#Region "Sketch dimensions (text at x, y, z in metres; the name is the dimension's name in the sketch)"
    Private Sub NameDimension(ByVal objDisplayDim As Object, ByVal strName As String)
        If objDisplayDim IsNot Nothing AndAlso strName <> "" Then objDisplayDim.GetDimension2(0).Name = strName
    End Sub

    Private Sub SelectItems(ByVal objPart As Object, ByVal ParamArray objItems() As Object)
        objPart.ClearSelection2(True)
        For Each objItem In objItems
            If objItem IsNot Nothing Then objItem.Select4(True, Nothing)
        Next
    End Sub

    ''' <summary>The horizontal distance between the segment and its partner (a segment, or the origin when blnToSegment is False).</summary>
    Public Sub ciAddHorizontalDimension(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object, ByVal objPartner As Object, ByVal blnToSegment As Boolean, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal strName As String)
        If objSeg Is Nothing Then Return
        SelectItems(objPart, objSeg, objPartner)
        NameDimension(objPart.AddHorizontalDimension2(x, y, z), strName)
        objPart.ClearSelection2(True)
    End Sub

    Public Sub ciAddVerticalDimension(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object, ByVal objPartner As Object, ByVal blnToSegment As Boolean, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal strName As String)
        If objSeg Is Nothing Then Return
        SelectItems(objPart, objSeg, objPartner)
        NameDimension(objPart.AddVerticalDimension2(x, y, z), strName)
        objPart.ClearSelection2(True)
    End Sub

    ''' <summary>The angle of a line to its partner line, or its distance to the origin.</summary>
    Public Sub ciAddDimensionAtAngle(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object, ByVal objPartner As Object, ByVal blnToSegment As Boolean, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal strName As String)
        If objSeg Is Nothing Then Return
        SelectItems(objPart, objSeg, objPartner)
        NameDimension(objPart.AddDimension2(x, y, z), strName)
        objPart.ClearSelection2(True)
    End Sub

    Public Sub ciAddDimensionTwoLineAngle(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object, ByVal objPartner As Object, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal strName As String)
        If objSeg Is Nothing OrElse objPartner Is Nothing Then Return
        SelectItems(objPart, objSeg, objPartner)
        NameDimension(objPart.AddDimension2(x, y, z), strName)
        objPart.ClearSelection2(True)
    End Sub

    ''' <summary>A segment's own horizontal extent.</summary>
    Public Sub ciAddFreeLengthHorizontalDimension(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal strName As String)
        If objSeg Is Nothing Then Return
        SelectItems(objPart, objSeg)
        NameDimension(objPart.AddHorizontalDimension2(x, y, z), strName)
        objPart.ClearSelection2(True)
    End Sub

    Public Sub ciAddFreeLengthVerticalDimension(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal strName As String)
        If objSeg Is Nothing Then Return
        SelectItems(objPart, objSeg)
        NameDimension(objPart.AddVerticalDimension2(x, y, z), strName)
        objPart.ClearSelection2(True)
    End Sub

    ''' <summary>The diameter of an arc or circle, or of a line revolved about the sketch's x axis.</summary>
    Public Sub ciAddDiameterDimension(ByVal objPart As Object, ByVal objSk As Object, ByVal objSeg As Object, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal strName As String)
        If objSeg Is Nothing Then Return
        SelectItems(objPart, objSeg)
        NameDimension(objPart.AddDiameterDimension2(x, y, z), strName)
        objPart.ClearSelection2(True)
    End Sub
#End Region

#Region "Features"
    Private Function NameFeature(ByVal objFeat As Object, ByVal strName As String) As Object
        SetName(objFeat, strName)
        Return objFeat
    End Function

    ''' <summary>
    ''' Extrudes (or cuts) the sketch Depth1 one way and Depth2 the other (one way when Depth2 is 0),
    ''' or through all both ways. intSide 2 flips the side to cut. Depths are scaled by ScaleFactor.
    ''' </summary>
    Public Function ExtrudeSketchCI(ByVal objPart As Object, ByVal objSketch As Object, ByVal blnIsCut As Boolean, ByVal blnThroughAll As Boolean, ByVal dblDepth1 As Double, ByVal dblDepth2 As Double, ByVal ScaleFactor As Double, ByVal strName As String, ByVal intSide As Short) As Object
        If objSketch Is Nothing Then Return Nothing
        DeactivateSketch(objPart)
        objPart.ClearSelection2(True)
        objSketch.Select2(False, 0)
        Dim intEnd As Integer = If(blnThroughAll, swEndConditions_e.swEndCondThroughAll, swEndConditions_e.swEndCondBlind)
        Dim blnSingle As Boolean = Not blnThroughAll AndAlso dblDepth2 = 0
        Dim blnFlip As Boolean = (intSide = PartFeaturesALL.enmSide.Side2)
        frmGearTrax.DrawStatusText("Creating " & strName)
        If blnIsCut Then
            Return NameFeature(objPart.FeatureManager.FeatureCut3(blnSingle, blnFlip, False, intEnd, intEnd, dblDepth1 * ScaleFactor, dblDepth2 * ScaleFactor), strName)
        End If
        Return NameFeature(objPart.FeatureManager.FeatureExtrusion2(blnSingle, blnFlip, False, intEnd, intEnd, dblDepth1 * ScaleFactor, dblDepth2 * ScaleFactor), strName)
    End Function

    ''' <summary>Revolves (or cuts) the sketch by dblDegrees about the axis line drawn in it.</summary>
    Public Function RevolveSketchCI(ByVal objPart As Object, ByVal objSketch As Object, ByVal objAxisLine As Object, ByVal dblDegrees As Double, ByVal strName As String, ByVal blnIsCut As Boolean) As Object
        If objSketch Is Nothing Then Return Nothing
        DeactivateSketch(objPart)
        objPart.ClearSelection2(True)
        objSketch.Select2(False, 0)
        If objAxisLine IsNot Nothing Then objAxisLine.Select2(True, 4)
        frmGearTrax.DrawStatusText("Creating " & strName)
        Return NameFeature(objPart.FeatureManager.FeatureRevolve2(True, True, False, blnIsCut, False, dblDegrees * Math.PI / 180, 0.0#), strName)
    End Function

    Private Sub SelectSeeds(ByVal objPart As Object, ByVal colSeeds As Collection)
        objPart.ClearSelection2(True)
        For Each objSeed In colSeeds
            If objSeed IsNot Nothing Then objPart.Extension.SelectByID2(objSeed.Name, "BODYFEATURE", 0, 0, 0, True, 4, Nothing, 0)
        Next
    End Sub

    ''' <summary>
    ''' Patterns the seed features about the axis: TeethToPattern instances (the gauge sector's count
    ''' when it is above 0), dblIncrement radians apart. Fewer than two instances make no pattern.
    ''' </summary>
    Public Function PatternCircularCI(ByVal objCad As Object, ByVal objPart As Object, ByVal strSeedName As String, ByVal colSeeds As Collection, ByVal strAxisName As String, ByVal objAxis As Object, ByVal intTeethToPattern As Integer, ByVal intSector As Integer, ByVal dblIncrement As Double, ByVal strName As String, ByVal blnGeometryPattern As Boolean, ByVal dblPatternRadius As Double) As Object
        Dim intCount As Integer = If(intSector > 0, intSector, intTeethToPattern)
        If intCount < 2 Then Return Nothing
        frmGearTrax.DrawStatusText("Creating " & strName)
        SelectSeeds(objPart, colSeeds)
        objPart.Extension.SelectByID2(strAxisName, "AXIS", 0, 0, 0, True, 1, Nothing, 0)
        Return NameFeature(objPart.FeatureManager.FeatureCircularPattern4(intCount, dblIncrement, False, "", blnGeometryPattern, False, False), strName)
    End Function

    ''' <summary>Patterns the seed features along the axis: intTeethToPattern instances dblSpacing (metres) apart.</summary>
    Public Function PatternLinearCI(ByVal objCad As Object, ByVal objPart As Object, ByVal strSeedName As String, ByVal colSeeds As Collection, ByVal strAxisName As String, ByVal objAxis As Object, ByVal intTeethToPattern As Integer, ByVal dblSpacing As Double, ByVal strName As String) As Object
        If intTeethToPattern < 2 Then Return Nothing
        frmGearTrax.DrawStatusText("Creating " & strName)
        SelectSeeds(objPart, colSeeds)
        objPart.Extension.SelectByID2(strAxisName, "AXIS", 0, 0, 0, True, 1, Nothing, 0)
        Return NameFeature(objPart.FeatureManager.FeatureLinearPattern4(intTeethToPattern, dblSpacing, 1, 0.0#, False, False, "", "", False, False), strName)
    End Function

    ''' <summary>Mirrors a feature about a standard plane.</summary>
    Public Function MirrorCI(ByVal objCad As Object, ByVal objPart As Object, ByVal strFeature As String, ByVal mPlane As PartFeaturesALL.PlanesCI, ByVal strName As String) As Object
        objPart.ClearSelection2(True)
        objPart.Extension.SelectByID2(strFeature, "BODYFEATURE", 0, 0, 0, False, 1, Nothing, 0)
        SelectPlane(objPart, mPlane, True, 2)
        Return NameFeature(objPart.FeatureManager.InsertMirrorFeature2(False, False, False, False, 0), strName)
    End Function

    ''' <summary>A loft (or cut loft) through the section sketches, along the guide curve when one is named.</summary>
    Public Function InsertLoft(ByVal objPart As Object, ByVal colSketches As Collection, ByVal strName As String, ByVal blnIsCut As Boolean, ByVal strGuideCurve As String) As Object
        DeactivateSketch(objPart)
        objPart.ClearSelection2(True)
        For Each objSketch In colSketches
            If objSketch IsNot Nothing Then objSketch.Select2(True, 1)
        Next
        If strGuideCurve <> "" Then objPart.Extension.SelectByID2(strGuideCurve, "REFERENCECURVES", 0, 0, 0, True, 2, Nothing, 0)
        frmGearTrax.DrawStatusText("Creating " & strName)
        If blnIsCut Then Return NameFeature(objPart.FeatureManager.InsertCutBlend(False), strName)
        Return NameFeature(objPart.FeatureManager.InsertProtrusionBlend(False), strName)
    End Function

    ''' <summary>
    ''' A guide curve through the loft sections: row i of PlaneArray holds a point of section i (x, y
    ''' and the section plane's offset), in entity units. False when there are fewer than two rows.
    ''' </summary>
    Public Function CreateGuideCurve(ByVal objPart As Object, ByVal PlaneArray(,) As Double, ByVal ScaleFactor As Double, ByVal strName As String) As Boolean
        If PlaneArray Is Nothing OrElse PlaneArray.GetUpperBound(0) < 1 Then Return False
        objPart.ClearSelection2(True)
        objPart.InsertCurveFileBegin()
        For i = 0 To PlaneArray.GetUpperBound(0)
            objPart.InsertCurveFilePoint(PlaneArray(i, 0) * ScaleFactor, PlaneArray(i, 1) * ScaleFactor, PlaneArray(i, 2) * ScaleFactor)
        Next
        If Not objPart.InsertCurveFileEnd() Then Return False
        Return objPart.SelectedFeatureProperties(0, 0, 0, 0, 0, 0, 0, True, False, strName)
    End Function

    ''' <summary>
    ''' A helix for a helical tooth or a worm thread: a plane dblPlaneOffset from StartPlane (named
    ''' strHelixPlaneName, flipped when blnFlipPlane), a circle of dblDiameter centred dblYc above the
    ''' axis on it, and the helix of that circle with lead dblLead over twice the offset. objHelixPlane
    ''' returns the plane; the result holds the plane (0) and the helix (1).
    ''' </summary>
    Public Function CreateHelix(ByVal objPart As Object, ByVal objFeat As Object, ByVal dblDiameter As Double, ByVal dblYc As Double, ByVal intThreads As Short, ByVal StartPlane As PartFeaturesALL.PlanesCI, ByVal dblPlaneOffset As Double, ByVal HelixPlane As PartFeaturesALL.PlanesCI, ByVal strHelixPlaneName As String, ByVal dblLead As Double, ByVal blnReversed As Boolean, ByVal blnClockwise As Boolean, ByVal blnFlipPlane As Boolean, ByVal strSketchName As String, ByVal strHelixName As String, ByRef objHelixPlane As Object, ByVal ScaleFactor As Double) As Object()
        frmGearTrax.DrawStatusText("Creating " & strHelixName)
        objHelixPlane = CreatePlaneAtOffset(objPart, Nothing, StartPlane, dblPlaneOffset * ScaleFactor, blnFlipPlane, strHelixPlaneName)
        Dim objSketch As Object = InsertNewSketch(objPart, StartPlane, objHelixPlane)
        CreateCircleCI(objPart, objSketch, 0, dblYc, 0, dblDiameter, ScaleFactor, False)
        SetName(objSketch, strSketchName)
        DeactivateSketch(objPart)
        objPart.ClearSelection2(True)
        objSketch.Select2(False, 0)
        Dim dblHeight = Math.Abs(2 * dblPlaneOffset * ScaleFactor), dblPitch = Math.Abs(dblLead * ScaleFactor)
        Dim objHelix As Object = objPart.FeatureManager.InsertHelix(blnReversed, blnClockwise, False, False, 0, dblHeight, dblPitch, If(dblPitch > 0, dblHeight / dblPitch, 0), 0, 0)
        SetName(objHelix, strHelixName)
        Return {objHelixPlane, objHelix}
    End Function

    ''' <summary>Sweeps the tooth sketch along the helix as a cut (or a boss); the result holds the feature.</summary>
    Public Function InsertHelixCut(ByVal objPart As Object, ByVal objSketch As Object, ByVal objHelix As Object, ByVal strName As String, ByVal blnIsCut As Boolean) As Collection
        Dim colFeat As New Collection
        If objSketch Is Nothing OrElse objHelix Is Nothing Then Return colFeat
        DeactivateSketch(objPart)
        objPart.ClearSelection2(True)
        objSketch.Select2(False, 1)
        objHelix.Select2(True, 4)
        frmGearTrax.DrawStatusText("Creating " & strName)
        Dim objFeat As Object = If(blnIsCut, objPart.FeatureManager.InsertCutSwept(True), objPart.FeatureManager.InsertProtrusionSwept(True))
        If objFeat IsNot Nothing Then colFeat.Add(NameFeature(objFeat, strName))
        Return colFeat
    End Function

    ''' <summary>The bevel tooth cut: each tooth section (3D splines) in a 3D sketch, then a cut loft through them, added to colFeat.</summary>
    Public Sub CreateCompleteBevelToothCut(ByVal pFeat As PartFeaturesALL, ByVal objPart As Object, ByVal ScaleFactor As Double, ByVal colFeat As Collection)
        Dim colSketches As New Collection
        For i = 0 To pFeat.Sweep.intSketches - 1
            Dim objSk As SketchCI = pFeat.Sweep.SketchesCI(i)
            If objSk Is Nothing OrElse objSk.Entities Is Nothing Then Continue For
            DeactivateSketch(objPart)
            objPart.SketchManager.Insert3DSketch(True)
            Dim objSketch As Object = objPart.SketchManager.ActiveSketch
            DrawSketch(objPart, objSk.Entities, PartFeaturesALL.PlanesCI.ActiveSketch, objSketch, Nothing, objSk.SketchName, Nothing, ScaleFactor, 0, False)
            DeactivateSketch(objPart)
            colSketches.Add(objSketch)
        Next
        If colSketches.Count < 2 Then Return
        Dim objFeat As Object = InsertLoft(objPart, colSketches, pFeat.Sweep.Name, True, "")
        If objFeat IsNot Nothing Then
            colFeat.Clear()
            colFeat.Add(objFeat)
        End If
    End Sub
#End Region

#Region "Custom properties and notes"
    ''' <summary>
    ''' Writes a custom property through the active configuration's manager (objCustPropMgr, else the
    ''' part's active configuration): "New" adds or replaces, "Delete" removes, any other action
    ''' changes an existing one. The type tag "bln" writes Yes/No, "dbl" and "int" numbers, else text.
    ''' </summary>
    Public Sub SetCustomInfo(ByVal objCadPart As Object, ByVal strName As String, ByVal strType As String, ByVal objValue As Object, ByVal intConfiguration As Integer, ByVal strAction As String)
        Dim objMgr As Object = objCustPropMgr
        If objMgr Is Nothing Then objMgr = objCadPart.ConfigurationManager.ActiveConfiguration.CustomPropertyManager
        Dim strValue As String = If(objValue Is Nothing, "", CStr(objValue))
        Dim intType As Integer = swCustomInfoType_e.swCustomInfoText
        Select Case strType
            Case "bln"
                intType = swCustomInfoType_e.swCustomInfoYesOrNo
                If strValue = "True" Then strValue = "Yes" Else If strValue = "False" Then strValue = "No"
            Case "dbl" : intType = swCustomInfoType_e.swCustomInfoDouble
            Case "int" : intType = swCustomInfoType_e.swCustomInfoNumber
        End Select
        Select Case strAction
            Case "New" : objMgr.Add3(strName, intType, strValue, 1)
            Case "Delete" : objMgr.Delete2(strName)
            Case Else : objMgr.Set2(strName, strValue)
        End Select
    End Sub

    ''' <summary>Puts the file-level comment saying what made the part; blnAppend adds it to a comment already there.</summary>
    Public Sub AddCommentToCADPart(ByVal objPart As Object, ByVal objComponent As Object, ByVal blnAppend As Boolean)
        Dim strComment As String = "Created by GearTrax " & My.Application.Info.Version.ToString & " from " & objComponent.strName & " (" & TypeName(objComponent) & ")"
        If blnAppend AndAlso CStr(objPart.CustomInfo("Comment")) <> "" Then strComment = objPart.CustomInfo("Comment") & vbCrLf & strComment
        objPart.CustomInfo("Comment") = strComment
    End Sub

    ''' <summary>
    ''' The annotation items a component keeps under other names: templates of its properties in
    ''' braces, tried in turn ("|") after the property of the item's own name. Mate is the mating spur
    ''' and Pair the spur pair's position, as ProcessCustomProperty takes them.
    ''' </summary>
    Private ReadOnly dicAnnotationValues As New Dictionary(Of String, String) From {
        {"Number_of_Teeth", "{intNumberOfTeeth}"}, {"Mate_Number_of_Teeth", "{MateBevel.intNumberOfTeeth}"},
        {"Mating_Gear_Teeth", "{Mate.intNumberOfTeeth}"}, {"Number_of_Threads", "{intThreads}"},
        {"Center_Distance", "{Pair.Center_Distance_Actual}"}, {"Diametral_Pitch", "{Pitch_Diametral}"},
        {"Module", "{Modular}"}, {"Modular", "{Module_}"}, {"Circular_Pitch", "{Pitch_Circular}"},
        {"Spline_Pitch", "{dblDiametralPitch}/{dblStubPitch}"}, {"Pitch_Diameter", "{Diameter_Pitch}"},
        {"Pitch_Diameter_Gear", "{Diameter_Pitch_Gear}"}, {"Pitch_Diameter_Worm", "{Diameter_Pitch_Worm}"},
        {"Base_Diameter", "{Diameter_Base}"}, {"Form_Diameter", "{Diameter_True_Involute_Form}"},
        {"Major_Diameter", "{Diameter_Major}|{Diameter_Major_Minimum} - {Diameter_Major_Maximum}"},
        {"Minor_Diameter", "{Diameter_Minor}|{Diameter_Minor_Minimum} - {Diameter_Minor_Maximum}"},
        {"Tooth_Thickness_Effective", "{Tooth_Thickness_Effective_Minimum} - {Tooth_Thickness_Effective_Maximum}"},
        {"Tooth_Thickness_Actual", "{Tooth_Thickness_Actual_Minimum} - {Tooth_Thickness_Actual_Maximum}"},
        {"Space_Width_Effective", "{Space_Width_Effective_Minimum} - {Space_Width_Effective_Maximum}"},
        {"Space_Width_Actual", "{Space_Width_Actual_Minimum} - {Space_Width_Actual_Maximum}"},
        {"Measurement_Over_Pins", "{Measurement_Over_Under_Pin_Minimum} - {Measurement_Over_Under_Pin}|{Measurement_Over_Pins_Act_Min} - {Measurement_Over_Pins_Act_Max}"},
        {"Measurement_Between_Pins", "{Measurement_Between_Pins_Act_Min} - {Measurement_Between_Pins_Act_Max}"},
        {"Over_3_Pins", "{Worm_Measurement_Over_3_Pins}"}, {"Face_Width_Gear", "{Face_Width}"},
        {"Quality_Class", "{AGMA_Class}"}, {"AGMA_Quality_Class", "{AGMA_Class}"}, {"Hand_of_Spiral", "{Spiral_Direction}"},
        {"Pitch_Angle", "{Angle_Pitch}"}, {"Face_Angle", "{Angle_Face}"}, {"Root_Angle", "{Angle_Root}"},
        {"Shaft_Angle", "{Angles_Sum_of_Pitch}"}, {"Pitch_Curve_Length", "{Pitch_Length_of_Curve}"},
        {"Major_Pitch_Radius", "{Major_Radius}"}, {"Minor_Pitch_Radius", "{Minor_Radius}"}}

    ''' <summary>The value of an annotation item of the component (see dicAnnotationValues), Nothing when it has none.</summary>
    Private Function AnnotationValue(ByVal objComponent As Object, ByVal strItem As String) As String
        Dim strTemplates As String = "{" & strItem & "}"
        If dicAnnotationValues.ContainsKey(strItem) Then strTemplates &= "|" & dicAnnotationValues(strItem)
        For Each strTemplate In strTemplates.Split("|"c)
            Dim blnFound As Boolean = True
            Dim strValue As String = Text.RegularExpressions.Regex.Replace(strTemplate, "\{([\w.]+)\}",
                Function(m)
                    Dim obj As Object = objComponent
                    For Each strName In m.Groups(1).Value.Split("."c)
                        If strName = "Mate" Then
                            obj = If(objComponent Is objSpurGear2, objSpurGear1, objSpurGear2)
                        ElseIf strName = "Pair" Then
                            obj = objAPSpurGear2
                        Else
                            Dim q = If(obj Is Nothing, Nothing, obj.GetType.GetProperties.FirstOrDefault(Function(p) String.Equals(p.Name, strName, StringComparison.OrdinalIgnoreCase) AndAlso p.GetIndexParameters.Length = 0))
                            If q Is Nothing Then blnFound = False : Return ""
                            obj = q.GetValue(obj, Nothing)
                        End If
                    Next
                    Return Convert.ToString(obj)
                End Function)
            If blnFound Then Return strValue
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Inserts the values chosen in the component's annotation into the active CAD document: as one
    ''' note (blnAsText), else as a two-column table. Each true flag of the annotation is a row with
    ''' the component's value of that item. Helix rows are left out unless blnHelical; blnLegacy puts
    ''' each row in its own note, as legacy drawings held them.
    ''' </summary>
    Public Sub InsertAnnotations(ByVal blnAsText As Boolean, ByVal objComponent As Object, ByVal blnHelical As Boolean, ByVal blnLegacy As Boolean)
        Dim objCad = GetCAD()
        Dim objDoc As Object = If(objCad Is Nothing, Nothing, objCad.ActiveDoc)
        If objDoc Is Nothing Then
            MessageBox.Show("Open a CAD document to insert the annotation in.", "GearTrax", MessageBoxButtons.OK)
            Return
        End If
        Dim objAnno As Object = objComponent.Annotation
        Dim colRows As New List(Of String())
        For Each p In objAnno.GetType.GetProperties
            If p.PropertyType IsNot GetType(Boolean) OrElse Not CBool(p.GetValue(objAnno, Nothing)) Then Continue For
            If Not blnHelical AndAlso p.Name.StartsWith("Helix") Then Continue For
            Dim strValue As String = AnnotationValue(objComponent, p.Name)
            If strValue Is Nothing Then Continue For
            colRows.Add({p.Name.Replace("_", " "), strValue})
        Next
        If colRows.Count = 0 Then Return
        If blnLegacy Then
            For Each r In colRows
                objDoc.InsertNote(r(0) & ": " & r(1))
            Next
        ElseIf blnAsText Then
            objDoc.InsertNote(String.Join(vbCrLf, colRows.Select(Function(r) r(0) & ": " & r(1))))
        Else
            Dim objTable As Object = objDoc.InsertTableAnnotation(colRows.Count, 2)
            For i = 0 To colRows.Count - 1
                objTable.Text(i, 0) = colRows(i)(0)
                objTable.Text(i, 1) = colRows(i)(1)
            Next
        End If
    End Sub
#End Region

End Module
