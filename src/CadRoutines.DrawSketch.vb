' Builds one named sketch in a part from an ordered collection of entity descriptions and returns
' it. It first opens or inserts the sketch and optionally draws an axis line with its restraints.
' It then walks the collection, creating lines, circles, ellipses, arcs and splines, and applies
' each entity's restraint and dimension or relation slots. Created segments are kept in SegArray
' under a running counter, so a relation to an earlier segment is given as a backward offset
' (DimensionPartner), and collection order decides what each offset hits. The axis line goes back
' to the caller through objRevolveEntity and also serves as the reference when a partner is -1.
Imports SldWorks

Partial Module CadRoutines

#Region " Sketch Drawing Routines "

  ''' <summary>
  ''' Returns Nothing when Col is Nothing; otherwise returns the sketch object. When mPlane is
  ''' ActiveSketch, objPlane must already be the sketch to draw into. mUnits scales dimension
  ''' placement points and is passed to every creation call. RotateRad rotates line endpoints and is
  ''' passed to the spline routines.
  ''' </summary>
  Public Function DrawSketch(ByVal objPart As Object, _
                             ByVal Col As Collection, _
                             ByVal mPlane As PartFeaturesALL.PlanesCI, _
                             ByVal objPlane As Object, _
                             ByRef objRevolveEntity As Object, _
                             ByVal strName As String, _
                             ByVal mAxis As LineCI, _
                             ByVal mUnits As Double, _
                             ByVal RotateRad As Single, _
                             ByVal blnInternal As Boolean) As Object

    ' With no collection, no status text is shown, no sketch is made and objRevolveEntity is left
    ' as the caller passed it.
    If Col Is Nothing Then Return Nothing

    ' Status text is shown before any geometry is created, using the same name the sketch gets at
    ' the end.
    frmGearTrax.DrawStatusText("Creating " & strName)

    Dim intSegCt As Short = 0
    ' Sized Col.Count so indices run 0..Count; slot 0 is never filled because the counter is
    ' raised before each store. Only lines, circles, arcs and splines take a slot; ellipses and
    ' rectangles do not, so offsets count only slotted entities. Example: for [line, ellipse,
    ' line], the second line sits at index 2, and partner 1 from it reaches index 1, the first
    ' line.
    Dim SegArray(Col.Count) As SketchSegment

    Dim objSk As New Object
    'Create a new sketch
    If mPlane = PartFeaturesALL.PlanesCI.ActiveSketch Then
      ' The given object is used as the sketch itself, so entities are added to it instead of to a
      ' new sketch.
      objSk = objPlane
    Else
      objSk = InsertNewSketch(objPart, mPlane, objPlane)
    End If

    'Create a centerline and constraint if necessary
    Dim CenterRes As EntitiesCI.Restraints = EntitiesCI.Restraints.None
    Dim DimType As EntitiesCI.DimensionOrient = EntitiesCI.DimensionOrient.None
    ' An axis whose six coordinates are all zero counts as absent: no axis line is drawn, and
    ' objRevolveEntity keeps the caller's value for later -1 partner references.
    If Not mAxis Is Nothing AndAlso Not (mAxis.Xs = 0 And mAxis.Ys = 0 And mAxis.Zs = 0 And mAxis.Xe = 0 And mAxis.Ye = 0 And mAxis.Ze = 0) Then
      ' The axis line is not stored in SegArray, so positive offsets never reach it; entities
      ' refer to it only through partner -1.
      objRevolveEntity = CreateLineCI(objPart, objSk, mAxis.Xs, mAxis.Ys, mAxis.Zs, Nothing, mAxis.Xe, mAxis.Ye, mAxis.Ze, Nothing, mUnits, mAxis.Construction)
      ' Each of the three restraint slots is applied on its own; values other than Fixed,
      ' Horizontal and Vertical do nothing.
      For i As Short = 0 To 2
        CenterRes = mAxis.Restraint(i)
        Select Case CenterRes
          Case EntitiesCI.Restraints.Fixed : ConstraintFixedCI(objPart, objSk, objRevolveEntity)
          Case EntitiesCI.Restraints.Horizontal : ConstraintHorizontalCI(objPart, objSk, objRevolveEntity)
          Case EntitiesCI.Restraints.Vertical : ConstraintVerticalCI(objPart, objSk, objRevolveEntity)
        End Select
      Next
    End If

    Dim objEntity As Object
    For Each objEntity In Col
      If TypeOf objEntity Is LineCI Then
        Dim xs, ys, xe, ye As Double
        ' Rotates each endpoint about the sketch origin by -RotateRad. Example: with RotateRad =
        ' π/2, start (1, 0) gives xs = 1·0 + 0·1 = 0 and ys = -1·1 + 0·0 = -1, so it becomes (0,
        ' -1). Z is kept, and circles, arcs and ellipses are not rotated.
        xs = (objEntity.xs * Math.Cos(RotateRad)) + (objEntity.ys * Math.Sin(RotateRad))
        ys = (-objEntity.xs * Math.Sin(RotateRad)) + (objEntity.ys * Math.Cos(RotateRad))
        xe = (objEntity.xe * Math.Cos(RotateRad)) + (objEntity.ye * Math.Sin(RotateRad))
        ye = (-objEntity.xe * Math.Sin(RotateRad)) + (objEntity.ye * Math.Cos(RotateRad))
        ' The counter is raised before the store, so the first segment lands at index 1.
        intSegCt += 1
        SegArray(intSegCt) = CreateLineCI(objPart, objSk, xs, ys, objEntity.Zs, Nothing, xe, ye, objEntity.Ze, Nothing, mUnits, CType(objEntity.Construction, Boolean))
        ' Slot i pairs a restraint with a dimension or relation; all three slots are read for
        ' every line.
        For i As Short = 0 To 2
          CenterRes = CType(objEntity.Restraint(i), EntitiesCI.Restraints)
          Select Case CenterRes
            Case EntitiesCI.Restraints.Fixed : ConstraintFixedCI(objPart, objSk, SegArray(intSegCt))
            Case EntitiesCI.Restraints.Horizontal : ConstraintHorizontalCI(objPart, objSk, SegArray(intSegCt))
            Case EntitiesCI.Restraints.Vertical : ConstraintVerticalCI(objPart, objSk, SegArray(intSegCt))
            Case EntitiesCI.Restraints.None
          End Select

          DimType = CType(objEntity.DimensionType(i), EntitiesCI.DimensionOrient)
          Select Case DimType
            Case EntitiesCI.DimensionOrient.FreeLengthAngle
              Dim objLineRef1 As Object
              Dim I2 As Boolean = True
              ' Partner rule: 0 means the part origin, -1 means the axis line, and a positive n
              ' means the segment created n slots earlier. Example: with intSegCt = 5 and partner
              ' 2, the reference is SegArray(3).
              If objEntity.DimensionPartner(i) = 0 Then
                'Create a dimension from the corner
                'Dimension with origin and eachline X and y
                objLineRef1 = GetOrigin(objPart)
                ' I2 is False only when the reference is the origin, and the dimension helper
                ' receives that flag.
                I2 = False
              ElseIf objEntity.DimensionPartner(i) = -1 Then
                'Create a dimension from the corner
                'Dimension with origin and eachline X and y
                objLineRef1 = objRevolveEntity
              Else
                ' A positive partner must lie between 1 and intSegCt - 1 to reach a stored
                ' segment; an offset equal to intSegCt reaches the empty slot 0.
                objLineRef1 = SegArray(intSegCt - (objEntity.DimensionPartner(i)))
              End If
              ' Placement coordinates are multiplied by mUnits, and the third coordinate is always
              ' 0.
              ciAddDimensionAtAngle(objPart, objSk, SegArray(intSegCt), objLineRef1, I2, (objEntity.Dimx(i) * mUnits), (objEntity.dimy(i) * mUnits), 0, objEntity.DimensionName(i))
            ' This angle case has no origin branch; a partner of 0 takes the offset path like any
            ' other value except -1.
            Case EntitiesCI.DimensionOrient.TwoLineAngle
              Dim objLineRef1 As Object
              If objEntity.DimensionPartner(i) = -1 Then
                'Create a dimension from the corner
                'Dimension with origin and eachline X and y
                objLineRef1 = objRevolveEntity
              Else
                objLineRef1 = SegArray(intSegCt - (objEntity.DimensionPartner(i)))
              End If
              ciAddDimensionTwoLineAngle(objPart, objSk, SegArray(intSegCt), objLineRef1, (objEntity.Dimx(i) * mUnits), (objEntity.dimy(i) * mUnits), 0, objEntity.DimensionName(i))
            ' Free-length and diameter dimensions use only the new segment, so the partner value
            ' is ignored.
            Case EntitiesCI.DimensionOrient.FreeLengthHorizontal
              ciAddFreeLengthHorizontalDimension(objPart, objSk, SegArray(intSegCt), (objEntity.Dimx(i) * mUnits), (objEntity.dimy(i) * mUnits), 0, objEntity.DimensionName(i))
            Case EntitiesCI.DimensionOrient.FreeLengthVertical
              ciAddFreeLengthVerticalDimension(objPart, objSk, SegArray(intSegCt), (objEntity.Dimx(i) * mUnits), (objEntity.dimy(i) * mUnits), 0, objEntity.DimensionName(i))
            Case EntitiesCI.DimensionOrient.Diameter
              ciAddDiameterDimension(objPart, objSk, SegArray(intSegCt), (objEntity.Dimx(i) * mUnits), (objEntity.dimy(i) * mUnits), 0, objEntity.DimensionName(i))
            Case EntitiesCI.DimensionOrient.Horizontal
              Dim objLineRef1 As Object
              Dim I2 As Boolean = True
              If objEntity.DimensionPartner(i) = 0 Then
                'Create a dimension from the corner
                'Dimension with origin and eachline X and y
                objLineRef1 = GetOrigin(objPart)
                I2 = False
              ElseIf objEntity.DimensionPartner(i) = -1 Then
                'Create a dimension from the corner
                'Dimension with origin and eachline X and y
                objLineRef1 = objRevolveEntity
              Else
                objLineRef1 = SegArray(intSegCt - (objEntity.DimensionPartner(i)))
              End If
              ciAddHorizontalDimension(objPart, objSk, SegArray(intSegCt), objLineRef1, I2, (objEntity.Dimx(i) * mUnits), (objEntity.dimy(i) * mUnits), 0, objEntity.DimensionName(i))
            Case EntitiesCI.DimensionOrient.Vertical
              Dim objLineRef1 As Object
              Dim I2 As Boolean = True
              If objEntity.DimensionPartner(i) = 0 Then
                'Create a dimension from the corner
                'Dimension with origin and eachline X and y
                objLineRef1 = GetOrigin(objPart)
                I2 = False
              ElseIf objEntity.DimensionPartner(i) = -1 Then
                'Create a dimension from the corner
                'Dimension with origin and eachline X and y
                objLineRef1 = objRevolveEntity
              Else
                objLineRef1 = SegArray(intSegCt - (objEntity.DimensionPartner(i)))
              End If
              ciAddVerticalDimension(objPart, objSk, SegArray(intSegCt), objLineRef1, I2, (objEntity.Dimx(i) * mUnits), (objEntity.dimy(i) * mUnits), 0, objEntity.DimensionName(i))
            ' The relations from Equal through Pierce always take their second segment by offset
            ' and give 0 no origin meaning.
            Case EntitiesCI.DimensionOrient.Equal
              ConstraintEqualCI(objPart, objSk, SegArray(intSegCt), SegArray(intSegCt - objEntity.DimensionPartner(i)))
            Case EntitiesCI.DimensionOrient.Parallel
              ConstraintParallelCI(objPart, objSk, SegArray(intSegCt), SegArray(intSegCt - objEntity.DimensionPartner(i)))
            Case EntitiesCI.DimensionOrient.Tangent
              ConstraintTangentCI(objPart, objSk, SegArray(intSegCt), SegArray(intSegCt - objEntity.DimensionPartner(i)))
            Case EntitiesCI.DimensionOrient.Concentric
              ' For Concentric, 0 means the origin and any other value is an offset; -1 is not
              ' mapped to the axis here.
              Dim objLineRef1 As Object
              Dim I2 As Boolean = True
              If objEntity.DimensionPartner(i) = 0 Then
                'Create a concentric constraint to origin
                objLineRef1 = GetOrigin(objPart)
                I2 = False
              Else
                objLineRef1 = SegArray(intSegCt - (objEntity.DimensionPartner(i)))
              End If
              ConstraintConcentricCI(objPart, objSk, SegArray(intSegCt), objLineRef1, I2)
            Case EntitiesCI.DimensionOrient.Coincident
              ConstraintCoincidentCI(objPart, objSk, SegArray(intSegCt), SegArray(intSegCt - objEntity.DimensionPartner(i)))
            Case EntitiesCI.DimensionOrient.Colinear
              ConstraintColinearCI(objPart, objSk, SegArray(intSegCt), SegArray(intSegCt - objEntity.DimensionPartner(i)))
            Case EntitiesCI.DimensionOrient.Perpendicular
              ConstraintPerpendicularCI(objPart, objSk, SegArray(intSegCt), SegArray(intSegCt - objEntity.DimensionPartner(i)))
            Case EntitiesCI.DimensionOrient.Middle
              ConstraintMiddleCI(objPart, objSk, SegArray(intSegCt), SegArray(intSegCt - objEntity.DimensionPartner(i)))
            Case EntitiesCI.DimensionOrient.Pierce
              ConstraintPierceCI(objPart, objSk, SegArray(intSegCt), SegArray(intSegCt - objEntity.DimensionPartner(i)))
          End Select
        Next
        '*************** End Circle Or Part of Line Segments ***************
      ElseIf TypeOf objEntity Is CircleCI Then
        intSegCt += 1
        ' Circle centre and diameter are passed as given and are not rotated by RotateRad.
        SegArray(intSegCt) = CreateCircleCI(objPart, objSk, objEntity.Xc, objEntity.Yc, objEntity.Zc, objEntity.Diameter, mUnits, CType(objEntity.Construction, Boolean))
        For i As Short = 0 To 2
          CenterRes = CType(objEntity.Restraint(i), EntitiesCI.Restraints)
          ' For circles only Fixed acts; the None, Vertical and Horizontal cases are listed but do
          ' nothing.
          Select Case CenterRes
            Case EntitiesCI.Restraints.Fixed : ConstraintFixedCI(objPart, objSk, SegArray(intSegCt))
            Case EntitiesCI.Restraints.None
            Case EntitiesCI.Restraints.Vertical
            Case EntitiesCI.Restraints.Horizontal
          End Select

          DimType = CType(objEntity.DimensionType(i), EntitiesCI.DimensionOrient)
          ' Only Diameter and Concentric are applied to circles; any other dimension type in a
          ' slot is ignored.
          Select Case DimType
            Case EntitiesCI.DimensionOrient.Diameter
              ciAddDiameterDimension(objPart, objSk, SegArray(intSegCt), (objEntity.Dimx(i) * mUnits), (objEntity.dimy(i) * mUnits), 0, objEntity.DimensionName(i))
            Case EntitiesCI.DimensionOrient.Concentric
              Dim objLineRef1 As Object
              Dim I2 As Boolean = True
              If objEntity.DimensionPartner(i) = 0 Then
                'Create a dimension from the corner
                'Dimension with origin and eachline X and y
                objLineRef1 = GetOrigin(objPart)
                I2 = False
              Else
                objLineRef1 = SegArray(intSegCt - (objEntity.DimensionPartner(i)))
              End If
              ConstraintConcentricCI(objPart, objSk, SegArray(intSegCt), objLineRef1, I2)
          End Select
        Next
      ElseIf TypeOf objEntity Is RectangleCI Then
        '*************** End Circle Or Part of Line Segments ***************
      ElseIf TypeOf objEntity Is EllipseCI Then
        Dim eObj As EllipseCI = CType(objEntity, EllipseCI)
        ' The ellipse is built from its two values alone and is not stored, so it takes no
        ' restraints or dimensions and does not shift later offsets.
        CreateEllipseCI(objPart, objSk, eObj.dblA, eObj.dblB, mUnits, CType(objEntity.Construction, Boolean))
      ElseIf TypeOf objEntity Is ArcByCSECI Then
        intSegCt += 1
        ' The arc comes from centre, start and end points plus a direction converted to Short;
        ' none of its points are rotated.
        SegArray(intSegCt) = CreateArcCI(objPart, objSk, objEntity.Xc, objEntity.Yc, objEntity.Zc, objEntity.Xs, objEntity.Ys, objEntity.Zs, Nothing, objEntity.Xe, objEntity.Ye, objEntity.Ze, Nothing, mUnits, CType(objEntity.Construction, Boolean), CType(objEntity.Direction, Short))
        For i As Short = 0 To 2
          CenterRes = CType(objEntity.Restraint(i), EntitiesCI.Restraints)
          ' Fixed is the only restraint applied to arcs.
          If CenterRes = EntitiesCI.Restraints.Fixed Then ConstraintFixedCI(objPart, objSk, SegArray(intSegCt))

          DimType = CType(objEntity.DimensionType(i), EntitiesCI.DimensionOrient)
          Select Case DimType
            Case EntitiesCI.DimensionOrient.Diameter
              ' Arc diameter dimensions are always placed at (0, 0, 0) and ignore the Dimx and
              ' Dimy values.
              ciAddDiameterDimension(objPart, objSk, SegArray(intSegCt), 0, 0, 0, objEntity.DimensionName(i))
            Case EntitiesCI.DimensionOrient.Horizontal
              Dim objLineRef1 As Object
              Dim I2 As Boolean = True
              ' Arc horizontal and vertical dimensions treat 0 as the origin and every other
              ' partner as an offset, with no -1 axis case.
              If objEntity.DimensionPartner(i) = 0 Then
                'Create a dimension from the corner
                'Dimension with origin and eachline X and y
                objLineRef1 = GetOrigin(objPart)
                I2 = False
              Else
                objLineRef1 = SegArray(intSegCt - (objEntity.DimensionPartner(i)))
              End If
              ciAddHorizontalDimension(objPart, objSk, SegArray(intSegCt), objLineRef1, I2, (objEntity.DimX(i) * mUnits), (objEntity.Dimy(i) * mUnits), 0, objEntity.DimensionName(i))
            Case EntitiesCI.DimensionOrient.Vertical
              Dim objLineRef1 As Object
              Dim I2 As Boolean = True
              If objEntity.DimensionPartner(i) = 0 Then
                'Create a dimension from the corner
                'Dimension with origin and eachline X and y
                objLineRef1 = GetOrigin(objPart)
                I2 = False
              Else
                objLineRef1 = SegArray(intSegCt - (objEntity.DimensionPartner(i)))
              End If
              ciAddVerticalDimension(objPart, objSk, SegArray(intSegCt), objLineRef1, I2, (objEntity.DimX(i) * mUnits), (objEntity.Dimy(i) * mUnits), 0, objEntity.DimensionName(i))
            Case EntitiesCI.DimensionOrient.Equal
              ConstraintEqualCI(objPart, objSk, SegArray(intSegCt), SegArray(intSegCt - objEntity.DimensionPartner(i)))
            Case EntitiesCI.DimensionOrient.Parallel
              ConstraintParallelCI(objPart, objSk, SegArray(intSegCt), SegArray(intSegCt - objEntity.DimensionPartner(i)))
            Case EntitiesCI.DimensionOrient.Tangent
              ConstraintTangentCI(objPart, objSk, SegArray(intSegCt), SegArray(intSegCt - objEntity.DimensionPartner(i)))
            Case EntitiesCI.DimensionOrient.Concentric
              Dim objLineRef1 As Object
              Dim I2 As Boolean = True
              If objEntity.DimensionPartner(i) = 0 Then
                'Create a concentric constraint to origin
                objLineRef1 = GetOrigin(objPart)
                I2 = False
              Else
                objLineRef1 = SegArray(intSegCt - (objEntity.DimensionPartner(i)))
              End If
              ConstraintConcentricCI(objPart, objSk, SegArray(intSegCt), objLineRef1, I2)
            Case EntitiesCI.DimensionOrient.Coincident
              ConstraintCoincidentCI(objPart, objSk, SegArray(intSegCt), SegArray(intSegCt - objEntity.DimensionPartner(i)))
          End Select
        Next
      ElseIf TypeOf objEntity Is SplineCI Then
        Dim SplineObj As SplineCI = CType(objEntity, SplineCI)
        Dim objSpDisp As New Object
        ' The spline takes a slot, but its result is not stored there, so that index stays Nothing
        ' for any later offset that reaches it.
        intSegCt += 1
        ' Only a 2D spline under the With_Arcs tooth option becomes a series of arcs; all other
        ' splines are drawn as splines. Both paths read the involute-constraint option from the
        ' shared options.
        If SplineObj.Is2d And Default1.objOptions.Tooth_Creation = Options.enmToothCreation.With_Arcs Then
          objSpDisp = CreateSeriesofArcs(objPart, objSk, SplineObj.DB, mUnits, SplineObj.Construction, Default1.objOptions.Constrain_Involute_Sketch, RotateRad)
        Else
          objSpDisp = CreateSplineCI(objPart, objSk, SplineObj.intSplineNumber, SplineObj.dblSimplify, SplineObj.DB, mUnits, SplineObj.Is2d, SplineObj.Construction, Default1.objOptions.Constrain_Involute_Sketch, RotateRad)
        End If
      End If
    Next
    ' Naming happens after every entity is added, so the sketch carries strName whichever branch
    ' created it.
    SetName(objSk, strName)
    ' The result is returned by assigning to the function name, giving either the new sketch or
    ' the one passed in.
    DrawSketch = objSk
  End Function

#End Region


End Module
