Imports System.ComponentModel

''' <summary>
''' Sketch entity collections of a spur gear for CAD: the tooth space, the revolve profile of the
''' blank and the construction circles.
''' </summary>
Partial Public Class Spur
    Inherits Materials

    ''' <summary>
    ''' Points of one tooth space profile as flat x, y pairs, from Formulas.CreateToothArray;
    ''' blnMinTT takes the minimum tooth thickness; blnForExport ends the outline at the outside
    ''' diameter, where the CAD cut's runs on past it.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property myDB(Optional ByVal blnPrecise As Boolean = False, Optional ByVal blnMinTT As Boolean = False, Optional ByVal blnForExport As Boolean = False) As Double()
        Get
            Dim db() As Double = Nothing
            Formulas.CreateToothArray(Me, db, blnPrecise, 0.0!, 0, blnMinTT, False, blnForExport)
            Return db
        End Get
    End Property

    ''' <summary>Tooth space sketch: the involute spline and the arc that closes it about the origin.</summary>
    <Browsable(False)> Public ReadOnly Property colToothEntities(ByVal dblOffset As Double) As Collection
        Get
            Return colToothEntitiesCrown(dblOffset)
        End Get
    End Property

    ''' <summary>
    ''' Legacy full-involute tooth space: the same points joined by straight lines, closed by the
    ''' arc about the origin.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property colToothEntitiesLegacy As Collection
        Get
            Dim db() As Double = myDB(True, False)
            Dim col As New Collection
            For i As Integer = 0 To db.Length - 4 Step 2
                Dim ln As New LineCI
                ln.Xs = db(i) : ln.Ys = db(i + 1) : ln.Xe = db(i + 2) : ln.Ye = db(i + 3)
                ln.Construction = False
                If Default1.objOptions.Constrain_Involute_Sketch Then ln.Restraint(0) = EntitiesCI.Restraints.Fixed
                col.Add(ln)
            Next
            Dim arc As New ArcByCSECI
            arc.Xs = db(db.Length - 2) : arc.Ys = db(db.Length - 1)
            arc.Xe = db(0) : arc.Ye = db(1)
            arc.Xc = 0 : arc.Yc = 0
            arc.Direction = If(External_Internal_Rack = ExternalInternalRack.Internal, 1, -1)
            col.Add(arc)
            Return col
        End Get
    End Property

    ''' <summary>Construction circles at the pitch, base, major and minor diameters.</summary>
    <Browsable(False)> Public ReadOnly Property colAuxiliarySketch As Collection
        Get
            Dim col As New Collection
            If External_Internal_Rack = ExternalInternalRack.Rack Then Return col
            Dim arrD() As Double = {dblPitchDiameter, dblBaseDiameter, dblMajorDiameter, dblMinorDiameter}
            Dim arrN() As String = {"PitchDiameter", "BaseDiameter", "MajorDiameter", "MinorDiameter"}
            For i As Integer = 0 To 3
                Dim c As New CircleCI
                c.Xc = 0 : c.Yc = 0 : c.Zc = 0
                c.Diameter = arrD(i)
                c.DimensionName(0) = arrN(i)
                c.Orientation(0) = EntitiesCI.DimensionOrient.Diameter
                c.DimX(0) = arrD(i) : c.DimY(0) = arrD(i)
                c.Construction = True
                c.Orientation(1) = EntitiesCI.DimensionOrient.Concentric
                c.DimensionPartner(1) = 0
                col.Add(c)
            Next
            Return col
        End Get
    End Property

    ''' <summary>
    ''' Revolve profile of the blank in the Right plane (X along the axis, Y radial): a rectangle
    ''' one face width long from the axis to the major diameter, or for an internal gear from its
    ''' inside diameter to the blank diameter.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property colRevolveEntities(ByVal myAP As AssyPosition) As Collection
        Get
            Dim dblIn As Double = 0, dblOut As Double = dblMajorDiameter / 2
            If External_Internal_Rack = ExternalInternalRack.Internal Then
                dblIn = dblMinorDiameter / 2
                dblOut = dblBlankODInternal / 2
            End If
            Dim x1 As Double = -dblMidPlane, x2 As Double = dblMidPlane
            Dim pts(,) As Double = {{x1, dblIn, x1, dblOut}, {x1, dblOut, x2, dblOut}, {x2, dblOut, x2, dblIn}, {x2, dblIn, x1, dblIn}}
            Dim arrName() As String = {"Side1", "OutsideRadius", "Side2", "InsideRadius"}
            Dim col As New Collection
            For i As Integer = 0 To 3
                Dim ln As New LineCI
                ln.Xs = pts(i, 0) : ln.Ys = pts(i, 1) : ln.Xe = pts(i, 2) : ln.Ye = pts(i, 3)
                If i Mod 2 = 0 Then
                    ln.Restraint(0) = EntitiesCI.Restraints.Vertical
                    ln.DimOrientation(0) = EntitiesCI.DimensionOrient.Horizontal
                Else
                    ln.Restraint(0) = EntitiesCI.Restraints.Horizontal
                    ln.DimOrientation(0) = EntitiesCI.DimensionOrient.Vertical
                End If
                ln.DimensionPartner(0) = 0
                ln.DimensionName(0) = arrName(i)
                col.Add(ln)
            Next
            Return col
        End Get
    End Property

End Class
