' Builds a swept cut for a double-enveloping gear tooth in an open SolidWorks part from point
' collections held in a GuideCurveSetCI. CreateDoubleEnvelopingToothCut first calls
' CreateGuideCurveCI five times to turn the path and four guide curves into named reference
' curves. It then puts a plane through the last guide-curve points and sketches a square profile
' on it. It pierces the square's corners onto the guide curves and sweep-cuts the profile along
' the path. The names given here ("Path01", "Curve01" to "Curve04", "ToothSketch") are what the
' later selections look up, so each object must exist before it is selected.
Imports GearTrax.PartFeaturesALL
Imports SldWorks
Imports SwConst


Partial Module CadRoutines

#Region "        Model Feature Functions"

#Region "Creates the swept TOOTH CUT along the guide curves"
''' <summary>
''' Returns a collection holding the swept-cut feature, or Nothing if drawing the profile lines
''' throws.
''' </summary>
Public Function CreateDoubleEnvelopingToothCut(ByVal myCAD As Object,        ' The Solidworks application
                                               ByVal objCadPart As Object,        ' The current part
                                               ByVal colGuideCurves As GuideCurveSetCI,
                                               ByVal mUnits As Double,
                                               ByVal RotateRad As Single) As Collection


        Dim colFeaturePAckage As New Collection
        Dim sw As SldWorks.SldWorks
        sw = GetCad()

        'Draw the path "Path01"
        Call CreateGuideCurveCI(myCAD, objCadPart, colGuideCurves.Path, "Path01", mUnits)

        'Draw GuideCurve1 "Curve01"
        Call CreateGuideCurveCI(myCAD, objCadPart, colGuideCurves.Guidecurve1, "Curve01", mUnits)

        'Draw GuideCurve2 "Curve02"
        Call CreateGuideCurveCI(myCAD, objCadPart, colGuideCurves.Guidecurve2, "Curve02", mUnits)

        'Draw GuideCurve3 "Curve03"
        Call CreateGuideCurveCI(myCAD, objCadPart, colGuideCurves.Guidecurve3, "Curve03", mUnits)

        'Draw GuideCurve4 "Curve04"
        Call CreateGuideCurveCI(myCAD, objCadPart, colGuideCurves.Guidecurve4, "Curve04", mUnits)

        Dim pts(3, 2) As Double
        Dim thiscount As Int16
        ' The last index of GuideCurve1 is used for all four curves, so each guide curve needs at
        ' least that many points; Collection items are 1-based, so this picks each curve's last
        ' point.
        thiscount = colGuideCurves.GuideCurve1.Count
        Dim avgpt(2) As Double
        avgpt = colGuideCurves.GuideCurve1.Item(thiscount)
        ' X and Y are negated and Z kept, so a point (2, 3, 5) becomes (-2, -3, 5), a half turn
        ' about the Z axis; the four results define ToothSketchPlane.
        pts(0, 0) = -1 * avgpt(0) : pts(0, 1) = -1 * avgpt(1) : pts(0, 2) = avgpt(2)
        avgpt = colGuideCurves.GuideCurve2.Item(thiscount)
        pts(1, 0) = -1 * avgpt(0) : pts(1, 1) = -1 * avgpt(1) : pts(1, 2) = avgpt(2)
        avgpt = colGuideCurves.GuideCurve3.Item(thiscount)
        pts(2, 0) = -1 * avgpt(0) : pts(2, 1) = -1 * avgpt(1) : pts(2, 2) = avgpt(2)
        avgpt = colGuideCurves.GuideCurve4.Item(thiscount)
        pts(3, 0) = -1 * avgpt(0) : pts(3, 1) = -1 * avgpt(1) : pts(3, 2) = avgpt(2)
        Dim swPlane As Object = CreatePlaneBy3Points(objCadPart, pts, "ToothSketchPlane", mUnits)

        ' The sketch is named so SelectByID2 can find it as the sweep profile.
        Call SetName(InsertNewSketch(objCadPart, PlanesCI.Origin, swPlane), "ToothSketch")

        Dim swSketchSeg1, swSketchSeg2, swSketchSeg3, swSketchSeg4 As SldWorks.SketchLine

        Try
            ' The four lines form a closed 0.05 square from (0.05, 0.05) to (0.1, 0.1); these
            ' positions only seed the shape, because the pierce relations below pull each corner
            ' onto a guide curve.
            swSketchSeg1 = objCadPart.CreateLine2(0.05, 0.05, 0, 0.05, 0.1, 0)
            swSketchSeg2 = objCadPart.CreateLine2(0.05, 0.1, 0, 0.1, 0.1, 0)
            swSketchSeg3 = objCadPart.CreateLine2(0.1, 0.1, 0, 0.1, 0.05, 0)
            swSketchSeg4 = objCadPart.CreateLine2(0.1, 0.05, 0, 0.05, 0.05, 0)
        Catch ex As Exception
            Return Nothing
        End Try

        ' Removing every relation in the sketch frees the corners, so the pierce relations can
        ' move them.
        objCadPart.SketchConstraintsDelAll()
        objCadPart.ClearSelection()

        ' The second point of each guide curve serves as the pick location when each curve is
        ' selected by name.
        avgpt = colGuideCurves.GuideCurve1.Item(2)
        pts(0, 0) = avgpt(0) : pts(0, 1) = avgpt(1) : pts(0, 2) = avgpt(2)
        avgpt = colGuideCurves.GuideCurve2.Item(2)
        pts(1, 0) = avgpt(0) : pts(1, 1) = avgpt(1) : pts(1, 2) = avgpt(2)
        avgpt = colGuideCurves.GuideCurve3.Item(2)
        pts(2, 0) = avgpt(0) : pts(2, 1) = avgpt(1) : pts(2, 2) = avgpt(2)
        avgpt = colGuideCurves.GuideCurve4.Item(2)
        pts(3, 0) = avgpt(0) : pts(3, 1) = avgpt(1) : pts(3, 2) = avgpt(2)

        'Add pierce to each line to hit the guide curves
        Call objCadPart.SelectByMark("Curve01", "REFERENCECURVES", pts(0, 0), pts(0, 1), pts(0, 2), 2)
        ' The curve and the line's start point are selected together, the pierce relation is
        ' added, and then the selection is cleared, so each pair starts from an empty selection.
        Call swSketchSeg1.GetStartPoint2.Select(True)
        Call objCadPart.SketchAddConstraints("sgATPIERCE")
        Call objCadPart.ClearSelection()

        'Add pierce to each line to hit the guide curves
        Call objCadPart.SelectByMark("Curve02", "REFERENCECURVES", pts(1, 0), pts(1, 1), pts(1, 2), 2)
        Call swSketchSeg2.GetStartPoint2.Select(True)
        Call objCadPart.SketchAddConstraints("sgATPIERCE")
        Call objCadPart.ClearSelection()

        'Add pierce to each line to hit the guide curves
        Call objCadPart.SelectByMark("Curve03", "REFERENCECURVES", pts(2, 0), pts(2, 1), pts(2, 2), 2)
        ' Segment 4 starts at (0.1, 0.05) and segment 3 at (0.1, 0.1), so Curve03 takes the
        ' lower-right corner and Curve04 the upper-right; swapping them changes which corner
        ' follows which curve.
        Call swSketchSeg4.GetStartPoint2.Select(True)
        Call objCadPart.SketchAddConstraints("sgATPIERCE")
        Call objCadPart.ClearSelection()

        'Add pierce to each line to hit the guide curves
        Call objCadPart.SelectByMark("Curve04", "REFERENCECURVES", pts(3, 0), pts(3, 1), pts(3, 2), 2)
        Call swSketchSeg3.GetStartPoint2.Select(True)
        Call objCadPart.SketchAddConstraints("sgATPIERCE")
        Call objCadPart.ClearSelection()

        Call DeactivateSketch(objCadPart)
        objCadPart.ClearSelection2(True)

        Dim swDoc As SldWorks.ModelDoc2 = objCadPart

        Dim swFeat As Object

        ' The selection marks tell the sweep each entity's role: 1 is the profile, 4 is the path,
        ' and 2 is a guide curve.
        swDoc.Extension.SelectByID2("ToothSketch", "SKETCH", 0, 0, 0, False, 1, Nothing, 0)
        swDoc.Extension.SelectByID2("Path01", "REFERENCECURVES", 0, 0, 0, True, 4, Nothing, 0)
        swDoc.Extension.SelectByID2("Curve01", "REFERENCECURVES", 0, 0, 0, True, 2, Nothing, 0)
        swDoc.Extension.SelectByID2("Curve02", "REFERENCECURVES", 0, 0, 0, True, 2, Nothing, 0)
        swDoc.Extension.SelectByID2("Curve03", "REFERENCECURVES", 0, 0, 0, True, 2, Nothing, 0)
        swDoc.Extension.SelectByID2("Curve04", "REFERENCECURVES", 0, 0, 0, True, 2, Nothing, 0)
        ' The returned feature is added to the collection as is, even when the sweep fails.
        swFeat = swDoc.FeatureManager.InsertCutSwept4(False, True, 0, False, False, 0, 0, False, 0, 0, 0, 0, True, True, 0, True, True, True, False)

        ' This renames whichever feature is currently selected to "SweepCut".
        Dim selectedfeaturetext As [Boolean] = objCadPart.SelectedFeatureProperties(0, 0, 0, 0, 0, 0, 0, 1, 0, "SweepCut")

        colFeaturePAckage.Add(swFeat)

        Return colFeaturePAckage

    End Function

#End Region

#Region "Creates a guide curve in the current part"
''' <summary>
''' Always returns Nothing; the caller relies only on the named curve it creates.
''' </summary>
Public Function CreateGuideCurveCI(ByVal myCAD As Object,        ' The Solidworks application
                                   ByVal objCadPart As Object,        ' The current part
                                   ByVal colPoints As Collection, ' Collection of x,y,z points
                                   ByVal myName As String,            ' Name of the guide curve
                                   ByVal mUnits As Double            ' Unit conversion factor
                                   )

        frmGearTrax.DrawStatusText("Creating guide curve: " & myName)
        objCadPart.ClearSelection()
        ' Begin, the points, and End must come in this order; the points sent between them define
        ' the curve.
        objCadPart.InsertCurveFileBegin()

        Dim vNewPoint
        For Each vNewPoint In colPoints
            ' Each coordinate is multiplied by mUnits, so with 0.001 the point (10, 0, 5) becomes
            ' (0.01, 0, 0.005); each call's result flag is not checked.
            Dim IsPointOK As Boolean = objCadPart.InsertCurveFilePoint(vNewPoint(0) * mUnits, vNewPoint(1) * mUnits, vNewPoint(2) * mUnits)
        Next vNewPoint
        Dim IsEndOK As Boolean = objCadPart.InsertCurveFileEnd()

        ' An empty name skips the rename, which leaves the curve without the name that later
        ' selections look for.
        If myName <> "" Then

            Dim IsOK As [Boolean] = objCadPart.SelectedFeatureProperties(0, 0, 0, 0, 0, 0, 0, 1, 0, myName)

        End If

        Return Nothing
    End Function

#End Region

#End Region

End Module
