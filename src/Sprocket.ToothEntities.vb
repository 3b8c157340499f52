' Builds the two-dimensional sketch geometry of a sprocket as Collections of LineCI and ArcByCSECI
' entities: one cross-section profile of one or more strands for revolving, and single-tooth
' outlines for three chain forms. Each getter creates a new local Collection on every read and
' appends entities in drawing order, so consecutive entities share endpoints. It also sets
' restraint and dimension slots on them and returns the list. All coordinates come from the
' Sprocket's own properties and helper routines, so those must be set before a getter is read. The
' setters only store the supplied Collection in a field.
#Region "Imports"

Imports System.ComponentModel

#End Region

Partial Public Class Sprocket
    Inherits HubBore


#Region "Variables and Properties"

#Region "Private Variables - Tooth Entities"

    ''' <summary>
    ''' Written by the setters of the three tooth-entity properties below; none of the getters shown
    ''' read it. NonSerialized keeps it out of runtime serialization of the object.
    ''' </summary>
    <NonSerialized()> Dim m_colToothEntities As Collection


#End Region

#Region "Private Variables - Revolve Entities"

    ''' <summary>
    ''' Browsable(False) hides this from property grids. The getter lays out strands side by side
    ''' along X, starting at X = -dblSprocketWidthTotal / 2, with Y as the radial height measured up
    ''' from the axis at Y = 0.
    ''' </summary>
    <Browsable(False)>
    Public Property colDINRevolveEntities() As Collection

        Get

            Dim Chamfer As Single
            Dim intCNT As Short

            Dim Side1Adder As Single

            Dim dblHub As Double = Me.dblSprocketWidthTotal

            ' Every X below is an offset from -dblHalfWidth, so a total width of 2.0 puts the
            ' first strand's left face at X = -1.0. Being Single, it rounds the Double total.
            Dim dblHalfWidth As Single = dblHub / 2
            Dim dblRadius As Single = Me.Inch / 2
            ' Holds OD / 2, so it is used as a radial height: the flat tip lines sit at Y = dblOD,
            ' and dblOD - h1 is where each side line meets its corner arc.
            Dim dblOD As Double = Me.OD / 2 ' Root OD Diameter
            Dim dblFaceRadius As Double = Me.h1

            ' Kill previously created entities?
            If m_colRevolveEntities IsNot Nothing Then
                For intCNT = 1 To m_colRevolveEntities.Count
                    m_colRevolveEntities.Remove(1)
                Next
            End If

            Dim objLineCI As New GearTrax.LineCI
            Dim objArcByCSECI As New GearTrax.ArcByCSECI

            Dim colLocalEntities As New Collection


            ' One pass per strand. A strand that is not the last adds exactly six entities (side,
            ' arc, tip, arc, right side, relief line); the last adds five. With n strands the list
            ' therefore holds 6n entities, including the closing base line. With zero strands the
            ' loop is skipped and only the base line is returned.
            For intCNT = 0 To Me.intNumberOfStrands - 1

                Chamfer = Me(Me.intSeries)


                ' Each strand is shifted right by Me(Me.intSeries) per index. Example: with a
                ' value of 0.8, strand 0 is unshifted and strand 2 moves 1.6 to the right. The
                ' value left after the loop is reused by the closing base line.
                Side1Adder = Me(Me.intSeries) * intCNT

                ' Only the first strand's left face starts at Y = 0 and carries the named driving
                ' dimensions. Later strands start at MHD / 2, where the previous strand's relief
                ' line ended, and are tied back to earlier entities through Equal relations.
                If intCNT = 0 Then

                    ' SIDE 1
                    colLocalEntities.Add(New LineCI)
                    objLineCI = colLocalEntities(colLocalEntities.Count)
                    objLineCI.Xs = -dblHalfWidth + Side1Adder
                    objLineCI.Ys = 0
                    objLineCI.Xe = -dblHalfWidth + Side1Adder
                    objLineCI.Ye = dblOD - Me.h1
                    objLineCI.Restraint(0) = EntitiesCI.Restraints.Vertical

                    ' 1st DIMENSION
                    objLineCI(0) = EntitiesCI.DimensionOrient.Horizontal ' Prepare For User Input
                    objLineCI.DimensionPartner(0) = 0
                    objLineCI.DimensionName(0) = "SprocketSide1"
                    objLineCI.DimX(0) = objLineCI.Ye / 2
                    objLineCI.DimY(0) = objLineCI.Xe * 2


                    objLineCI(1) = EntitiesCI.DimensionOrient.FreeLengthVertical ' 2nd DIMENSION
                    objLineCI.DimensionName(1) = "SprocketFaceRadius"
                    objLineCI.DimX(1) = objLineCI.Ye / 2
                    objLineCI.DimY(1) = objLineCI.Xe * 2


                Else

                    ' SIDE 2
                    colLocalEntities.Add(New LineCI)
                    objLineCI = colLocalEntities(colLocalEntities.Count)
                    objLineCI.Xs = -dblHalfWidth + Side1Adder
                    objLineCI.Ys = Me.MHD / 2
                    objLineCI.Xe = -dblHalfWidth + Side1Adder
                    objLineCI.Ye = dblOD - Me.h1
                    objLineCI.Restraint(0) = EntitiesCI.Restraints.Vertical


                    ' 1st DIMENSION
                    objLineCI(0) = EntitiesCI.DimensionOrient.Equal ' Prepare For User Input
                    ' The partner values in this getter match distances back through the list. Two
                    ' back from this Side 2 line is the previous strand's right-hand side line,
                    ' which spans the same heights, MHD / 2 to dblOD - h1, in the opposite
                    ' direction.
                    objLineCI.DimensionPartner(0) = 2

                End If


                ' Rounded corner from the side line's top at (left, dblOD - h1) to the start of
                ' the tip at (left + g, dblOD). Its centre is a chain pitch to the right of the
                ' left face, at the side line's top height.
                colLocalEntities.Add(New ArcByCSECI)
                objArcByCSECI = colLocalEntities(colLocalEntities.Count)
                objArcByCSECI.Xc = -dblHalfWidth + Me.dblChainPitch + Side1Adder
                objArcByCSECI.Yc = dblOD - Me.h1
                objArcByCSECI.Xs = -dblHalfWidth + Side1Adder
                objArcByCSECI.Ys = dblOD - Me.h1
                objArcByCSECI.Xe = -dblHalfWidth + Me.g + Side1Adder
                objArcByCSECI.Ye = dblOD
                objArcByCSECI.Direction = -1
                objArcByCSECI(0) = EntitiesCI.DimensionOrient.Tangent
                ' A distance of 1 back reaches the side line just added, the entity this arc's
                ' Tangent slot is paired with.
                objArcByCSECI.DimensionPartner(0) = 1

                If intCNT = 0 Then
                    objArcByCSECI(1) = EntitiesCI.DimensionOrient.Diameter
                    objArcByCSECI.DimensionName(1) = "SprocketTipRadius"
                    objArcByCSECI.DimX(1) = objArcByCSECI.Ye / 2
                    objArcByCSECI.DimY(1) = objArcByCSECI.Xe * 2

                Else

                    objArcByCSECI(1) = EntitiesCI.DimensionOrient.Equal ' Prepare For User Input
                    ' A distance of 6 back is the same arc in the previous strand, because each
                    ' non-final strand adds six entities.
                    objArcByCSECI.DimensionPartner(1) = 6

                End If

                ' Flat tip from X = left + g to X = left + dblSprocketWidth - g at height dblOD,
                ' so the corner arcs take g from each side. Example: width 0.5 and g 0.1 give a
                ' tip 0.3 long.
                colLocalEntities.Add(New LineCI)
                objLineCI = colLocalEntities(colLocalEntities.Count)
                objLineCI.Xs = -dblHalfWidth + Me.g + Side1Adder
                objLineCI.Ys = dblOD
                objLineCI.Xe = -dblHalfWidth + Me.dblSprocketWidth - Me.g + Side1Adder
                objLineCI.Ye = dblOD
                objLineCI.Restraint(0) = EntitiesCI.Restraints.Horizontal

                If intCNT = 0 Then
                    ' 1st DIMENSION
                    objLineCI(0) = EntitiesCI.DimensionOrient.Vertical
                    objLineCI.DimensionPartner(0) = 0
                    objLineCI.DimensionName(0) = "SprocketOutsideRadius"
                    objLineCI.DimX(0) = objLineCI.Ye / 2
                    objLineCI.DimY(0) = objLineCI.Xe * 2

                    ' 2nd DIMENSION
                    objLineCI(1) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    objLineCI.DimensionName(1) = "SprocketTipLength"
                    objLineCI.DimX(1) = objLineCI.Ye / 2
                    objLineCI.DimY(1) = objLineCI.Xe * 2

                Else

                    ' 1st DIMENSION
                    objLineCI(0) = EntitiesCI.DimensionOrient.Equal ' Prepare For User Input
                    objLineCI.DimensionPartner(0) = 6

                    ' 2nd DIMENSION
                    objLineCI(1) = EntitiesCI.DimensionOrient.Colinear
                    ' Colinear with the previous strand's tip line, so all tip lines stay at one
                    ' height.
                    objLineCI.DimensionPartner(1) = 6


                End If

                ' Mirror of the first corner arc about the strand's mid-plane. The centre lies a
                ' chain pitch in from the right face, and the arc ends on the right face at dblOD
                ' - h1.
                colLocalEntities.Add(New ArcByCSECI)
                objArcByCSECI = colLocalEntities(colLocalEntities.Count)
                objArcByCSECI.Xc = -dblHalfWidth + Me.dblSprocketWidth + Side1Adder - Me.dblChainPitch
                objArcByCSECI.Yc = dblOD - Me.h1
                objArcByCSECI.Xs = -dblHalfWidth + Me.dblSprocketWidth - Me.g + Side1Adder
                objArcByCSECI.Ys = dblOD
                objArcByCSECI.Xe = -dblHalfWidth + Me.dblSprocketWidth + Side1Adder
                objArcByCSECI.Ye = dblOD - Me.h1
                objArcByCSECI.Direction = -1

                If intCNT = 0 Then
                    objArcByCSECI(0) = EntitiesCI.DimensionOrient.Equal ' Prepare For User Input
                    ' Two back from this fourth entity is the first corner arc of the same strand,
                    ' so both corners stay equal.
                    objArcByCSECI.DimensionPartner(0) = 2
                Else
                    objArcByCSECI(0) = EntitiesCI.DimensionOrient.Equal ' Prepare For User Input
                    objArcByCSECI.DimensionPartner(0) = 6
                End If


                ' The last strand's right face runs down to Y = 0 to meet the base line. Every
                ' other strand stops at MHD / 2 and adds a relief line that joins the next strand.
                If intCNT = Me.intNumberOfStrands - 1 Then

                    colLocalEntities.Add(New LineCI)
                    objLineCI = colLocalEntities(colLocalEntities.Count)
                    objLineCI.Xs = -dblHalfWidth + Me.dblSprocketWidth + Side1Adder
                    objLineCI.Ys = dblOD - Me.h1
                    objLineCI.Xe = -dblHalfWidth + Me.dblSprocketWidth + Side1Adder
                    objLineCI.Ye = 0
                    objLineCI.Restraint(0) = EntitiesCI.Restraints.Vertical

                    ' 2ND DIMENSION
                    objLineCI(1) = EntitiesCI.DimensionOrient.Tangent
                    objLineCI.DimensionPartner(1) = 1

                    ' 3RD DIMENSION
                    objLineCI(2) = EntitiesCI.DimensionOrient.Equal
                    ' (n - 1) * 6 + 4 is this line's position minus one, which is the distance
                    ' back to strand 0's Side 1 line. Example: with two strands this line is
                    ' entity 11 and the value is 10.
                    objLineCI.DimensionPartner(2) = (Me.intNumberOfStrands - 1) * 6 + 4

                Else
                    colLocalEntities.Add(New LineCI)
                    objLineCI = colLocalEntities(colLocalEntities.Count)
                    objLineCI.Xs = -dblHalfWidth + Me.dblSprocketWidth + Side1Adder
                    objLineCI.Ys = dblOD - Me.h1
                    objLineCI.Xe = -dblHalfWidth + Me.dblSprocketWidth + Side1Adder
                    objLineCI.Ye = Me.MHD / 2
                    objLineCI.Restraint(0) = EntitiesCI.Restraints.Vertical

                    ' 2ND Dimension
                    objLineCI(0) = EntitiesCI.DimensionOrient.Tangent ' Prepare For User Input
                    objLineCI.DimensionPartner(0) = 1

                    If intCNT = 0 Then
                        ' 3RD Dimension
                        objLineCI(1) = EntitiesCI.DimensionOrient.Horizontal
                        ' Four back from this fifth entity is the Side 1 line, so
                        ' SprocketPlateWidth is measured between the two faces of the first
                        ' strand.
                        objLineCI.DimensionPartner(1) = 4
                        objLineCI.DimensionName(1) = "SprocketPlateWidth"
                    Else
                        objLineCI(1) = EntitiesCI.DimensionOrient.Equal ' Prepare For User Input
                        objLineCI.DimensionPartner(1) = 6
                    End If


                    ' Relief line along Y = MHD / 2 from this strand's right face to X = left +
                    ' Me(Me.intSeries). That is exactly the next strand's left face, because
                    ' Side1Adder grows by the same amount.
                    colLocalEntities.Add(New LineCI)
                    objLineCI = colLocalEntities(colLocalEntities.Count)
                    objLineCI.Xs = -dblHalfWidth + Me.dblSprocketWidth + Side1Adder
                    objLineCI.Ys = Me.MHD / 2
                    objLineCI.Xe = -dblHalfWidth + Me(Me.intSeries) + Side1Adder
                    objLineCI.Ye = Me.MHD / 2
                    objLineCI.Restraint(0) = EntitiesCI.Restraints.Horizontal

                    If intCNT = 0 Then
                        ' 4TH DIMENSION
                        objLineCI(0) = EntitiesCI.DimensionOrient.Vertical ' Radius
                        objLineCI.DimensionPartner(0) = 0
                        objLineCI.DimensionName(0) = "SprocketReliefRadius"
                        objLineCI(1) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                        objLineCI.DimensionName(1) = "SprocketReliefWidth"

                    Else
                        objLineCI(0) = EntitiesCI.DimensionOrient.Colinear ' Prepare For User Input
                        objLineCI.DimensionPartner(0) = 6


                        objLineCI(1) = EntitiesCI.DimensionOrient.Equal ' Prepare For User Input
                        objLineCI.DimensionPartner(1) = 6

                    End If


                End If

            Next

            ' Side1Adder still holds the last strand's shift, so this line runs along the axis
            ' from the last strand's right face back to the left face of strand 0, closing the
            ' profile. Example: half width 1.0, strand width 0.5 and two strands 0.8 apart give a
            ' line from X = 0.3 to X = -1.0. It is the only entity in this getter restrained
            ' Fixed.
            colLocalEntities.Add(New LineCI)
            objLineCI = colLocalEntities(colLocalEntities.Count)
            objLineCI.Xs = (-dblHalfWidth) + Me.dblSprocketWidth + Side1Adder
            objLineCI.Ys = 0
            objLineCI.Xe = -dblHalfWidth
            objLineCI.Ye = 0
            objLineCI.Restraint(0) = EntitiesCI.Restraints.Horizontal
            objLineCI.Restraint(1) = EntitiesCI.Restraints.Fixed


            ' A fresh Collection is returned on each read; the getter does not refill
            ' m_colRevolveEntities.
            Return colLocalEntities

        End Get
        Set(ByVal Value As Collection)
            ' Stores the collection that the getter later empties in place; the getter's returned
            ' list does not depend on it.
            m_colRevolveEntities = Value
        End Set
    End Property


#End Region

#End Region

#Region "BuildToothEntities"

    ''' <summary>
    ''' The outline is symmetric about the Y axis: the left half uses the computed points with X
    ''' negated, and the right half uses them as given. For more than 36 teeth an empty Collection
    ''' is returned, so callers must handle Count = 0. blnForDXF does not change the result.
    ''' </summary>
    Public Property colASME_B92_10M_15M_ToothEntities(ByVal blnForDXF As Boolean) As Collection

        Get

            Dim colLocalEntities As New Collection

            If intNumberofTeeth > 36 Then
                Return colLocalEntities
            Else

                Dim objLineCI As New GearTrax.LineCI
                Dim objArcByCSECI As New GearTrax.ArcByCSECI

                Dim ptE As PointF
                Dim ptF As PointF
                Dim ptH As PointF
                Dim ptI As PointF
                Dim ptK As PointF
                Dim ptCenter As PointF
                Dim ptReliefCenter As PointF
                Dim sglReliefRadius As Single

                ' The point locals are passed to this routine and read afterwards, so this call is
                ' what gives the points and centres their values.
                GetASME_B29_10_15_Points(ptE, ptF, ptH, ptI, ptK, ptCenter, ptReliefCenter, sglReliefRadius)

                colLocalEntities.Add(New ArcByCSECI)
                objArcByCSECI = colLocalEntities(colLocalEntities.Count)
                objArcByCSECI.Xs = -ptK.X
                objArcByCSECI.Ys = ptK.Y
                objArcByCSECI.Xe = -ptI.X
                objArcByCSECI.Ye = ptI.Y
                objArcByCSECI.Xc = -ptCenter.X
                objArcByCSECI.Yc = ptCenter.Y
                objArcByCSECI.Direction = -1
                objArcByCSECI.Restraint(0) = EntitiesCI.Restraints.Fixed

                colLocalEntities.Add(New LineCI)
                objLineCI = colLocalEntities(colLocalEntities.Count)
                objLineCI.Xs = -ptI.X
                objLineCI.Ys = ptI.Y
                objLineCI.Xe = -ptF.X
                objLineCI.Ye = ptF.Y

                colLocalEntities.Add(New ArcByCSECI)
                objArcByCSECI = colLocalEntities(colLocalEntities.Count)
                objArcByCSECI.Xs = -ptF.X
                objArcByCSECI.Ys = ptF.Y
                objArcByCSECI.Xe = -ptE.X
                objArcByCSECI.Ye = ptE.Y
                objArcByCSECI.Xc = -ptH.X
                objArcByCSECI.Yc = ptH.Y
                objArcByCSECI.Direction = 1
                objArcByCSECI.Restraint(0) = EntitiesCI.Restraints.Fixed

                ' Top arc about the origin from the left E to the right E. Its radius is ptE's
                ' distance from the origin, and it is the one arc here without a Fixed restraint.
                colLocalEntities.Add(New ArcByCSECI)
                objArcByCSECI = colLocalEntities(colLocalEntities.Count)
                objArcByCSECI.Xs = -ptE.X
                objArcByCSECI.Ys = ptE.Y
                objArcByCSECI.Xe = ptE.X
                objArcByCSECI.Ye = ptE.Y
                objArcByCSECI.Xc = 0
                objArcByCSECI.Yc = 0
                objArcByCSECI.Direction = -1

                colLocalEntities.Add(New ArcByCSECI)
                objArcByCSECI = colLocalEntities(colLocalEntities.Count)
                objArcByCSECI.Xs = ptE.X
                objArcByCSECI.Ys = ptE.Y
                objArcByCSECI.Xe = ptF.X
                objArcByCSECI.Ye = ptF.Y
                objArcByCSECI.Xc = ptH.X
                objArcByCSECI.Yc = ptH.Y
                objArcByCSECI.Direction = 1
                objArcByCSECI.Restraint(0) = EntitiesCI.Restraints.Fixed

                colLocalEntities.Add(New LineCI)
                objLineCI = colLocalEntities(colLocalEntities.Count)
                objLineCI.Xs = ptF.X
                objLineCI.Ys = ptF.Y
                objLineCI.Xe = ptI.X
                objLineCI.Ye = ptI.Y

                colLocalEntities.Add(New ArcByCSECI)
                objArcByCSECI = colLocalEntities(colLocalEntities.Count)
                objArcByCSECI.Xs = ptI.X
                objArcByCSECI.Ys = ptI.Y
                objArcByCSECI.Xe = ptK.X
                objArcByCSECI.Ye = ptK.Y
                objArcByCSECI.Xc = ptCenter.X
                objArcByCSECI.Yc = ptCenter.Y
                objArcByCSECI.Direction = -1
                objArcByCSECI.Restraint(0) = EntitiesCI.Restraints.Fixed

                ' Two Fixed lines close the outline through the point (0, K.Y + K.X). Each rises
                ' K.X over a run of K.X, so both sit at 45 degrees. Example: K = (0.3, 1.0) puts
                ' that point at (0, 1.3).
                colLocalEntities.Add(New LineCI)
                objLineCI = colLocalEntities(colLocalEntities.Count)
                objLineCI.Xs = ptK.X
                objLineCI.Ys = ptK.Y
                objLineCI.Xe = 0
                objLineCI.Ye = ptK.Y + ptK.X
                objLineCI.Restraint(0) = EntitiesCI.Restraints.Fixed

                colLocalEntities.Add(New LineCI)
                objLineCI = colLocalEntities(colLocalEntities.Count)
                objLineCI.Xs = 0
                objLineCI.Ys = ptK.Y + ptK.X
                objLineCI.Xe = -ptK.X
                objLineCI.Ye = ptK.Y
                objLineCI.Restraint(0) = EntitiesCI.Restraints.Fixed

                Return colLocalEntities

            End If

        End Get
        Set(ByVal Value As Collection)
            ' All three tooth properties store into this one field, so the value from whichever
            ' setter ran last is what remains.
            m_colToothEntities = Value
        End Set
    End Property

    'ANSI
    Public Property colANSIToothEntities(ByVal blnForDXF As Boolean) As Collection

        Get

            ' Builds the outline on the positive-Y side first and then mirrors it by negating Y.
            ' Every X is shifted by dbl41Adder, and the angles a and b are in degrees, converted
            ' with PI / 180.
            Dim objLineCI As New GearTrax.LineCI
            Dim objArcByCSECI As New GearTrax.ArcByCSECI

            ' Radius of the outer closing arc: half the OD plus 0.02 times Inch, so it lies just
            ' outside the OD.
            Dim Radius As Double = (Me.OD / 2 + 0.02 * Inch)
            Dim X As Single
            Dim Y As Single

            Dim sglA As Single
            Dim sglB As Single
            Dim C As Single

            Dim colLocalEntities As New Collection

            ' C is the distance from the origin to (dblPitchDiameter / 2 - V, W), the centre of
            ' the first flank arc. Asin(W / C) is that centre's polar angle in radians.
            ' Subtracting the angle that Formulas.ObliqueTriangleSolveA returns for F, Radius and
            ' C gives sglA. Example: W = 0.3 and a centre X of 0.4 give C = 0.5 and Asin(0.6) ≈
            ' 0.6435.
            C = Math.Sqrt((Me.W ^ 2) + ((Me.dblPitchDiameter / 2 - Me.V) ^ 2))
            sglB = Formulas.ObliqueTriangleSolveA(Me.F, Radius, C)
            sglA = CSng(Math.Asin(Me.W / C)) - sglB

            ' (X, Y) lies on the Radius circle about the origin at angle sglA. It is stored
            ' unshifted, and dbl41Adder is added where it is used.
            Y = Math.Sin(sglA) * Radius
            X = Math.Cos(sglA) * Radius

            ' First flank arc about (PD/2 - V, W). It starts on the Radius circle and ends F away
            ' from its centre in the direction (sin(a - b), -cos(a - b)).
            colLocalEntities.Add(New ArcByCSECI)
            objArcByCSECI = colLocalEntities(colLocalEntities.Count)
            objArcByCSECI.Xs = (X) + Me.dbl41Adder
            objArcByCSECI.Ys = (Y)
            objArcByCSECI.Xe = (Me.dblPitchDiameter / 2 - Me.V) + Me.F * Math.Sin((Me.a - Me.b) * (Math.PI / 180)) + Me.dbl41Adder
            objArcByCSECI.Ye = (Me.W) - Me.F * Math.Cos((Me.a - Me.b) * (Math.PI / 180))
            objArcByCSECI.Xc = (Me.dblPitchDiameter / 2 - Me.V) + Me.dbl41Adder
            objArcByCSECI.Yc = (Me.W)
            objArcByCSECI.Direction = -1
            objArcByCSECI.Restraint(0) = EntitiesCI.Restraints.Fixed


            ' Straight flank to the point that lies E from (PD/2 + T, -M) in the direction (-sin(a
            ' - b), cos(a - b)), which is where the next arc starts.
            colLocalEntities.Add(New LineCI)
            objLineCI = colLocalEntities(colLocalEntities.Count)
            objLineCI.Xs = (Me.dblPitchDiameter / 2 - Me.V) + Me.F * Math.Sin((Me.a - Me.b) * (Math.PI / 180)) + Me.dbl41Adder
            objLineCI.Ys = Me.W - Me.F * Math.Cos((Me.a - Me.b) * (Math.PI / 180))
            objLineCI.Xe = Me.dblPitchDiameter / 2 + Me.T - Me.E * Math.Sin((Me.a - Me.b) * (Math.PI / 180)) + Me.dbl41Adder
            objLineCI.Ye = (Me.E * Math.Cos((Me.a - Me.b) * (Math.PI / 180))) - Me.M
            objLineCI.Restraint(0) = EntitiesCI.Restraints.Fixed

            ' Arc of radius E about (PD/2 + T, -M). It ends on the seat circle at angle a measured
            ' from the +Y direction.
            colLocalEntities.Add(New ArcByCSECI)
            objArcByCSECI = colLocalEntities(colLocalEntities.Count)
            objArcByCSECI.Xs = (Me.dblPitchDiameter / 2 + Me.T - Me.E * Math.Sin((Me.a - Me.b) * (Math.PI / 180))) + Me.dbl41Adder
            objArcByCSECI.Ys = ((Me.E * Math.Cos((Me.a - Me.b) * (Math.PI / 180))) - Me.M)
            objArcByCSECI.Xe = (Me.dblPitchDiameter / 2 - Me.dblSeatRadius * Math.Sin(Me.a * (Math.PI / 180))) + Me.dbl41Adder
            objArcByCSECI.Ye = (Me.dblSeatRadius * Math.Cos(Me.a * (Math.PI / 180)))
            objArcByCSECI.Xc = (Me.dblPitchDiameter / 2 + Me.T) + Me.dbl41Adder
            objArcByCSECI.Yc = (-Me.M)
            objArcByCSECI.Direction = (1)
            objArcByCSECI.Restraint(0) = EntitiesCI.Restraints.Fixed

            ' Seat arc of radius dblSeatRadius about (PD/2, 0). It runs from angle a above the
            ' axis to its mirror below, joining the upper and lower halves.
            colLocalEntities.Add(New ArcByCSECI)
            objArcByCSECI = colLocalEntities(colLocalEntities.Count)
            objArcByCSECI.Xs = (Me.dblPitchDiameter / 2 - Me.dblSeatRadius * Math.Sin(Me.a * (Math.PI / 180))) + Me.dbl41Adder
            objArcByCSECI.Ys = (Me.dblSeatRadius * Math.Cos(Me.a * (Math.PI / 180)))
            objArcByCSECI.Xe = (Me.dblPitchDiameter / 2 - Me.dblSeatRadius * Math.Sin(Me.a * (Math.PI / 180))) + Me.dbl41Adder
            objArcByCSECI.Ye = (-(Me.dblSeatRadius * Math.Cos(Me.a * (Math.PI / 180))))
            objArcByCSECI.Xc = (Me.dblPitchDiameter / 2) + Me.dbl41Adder
            objArcByCSECI.Yc = (0)
            objArcByCSECI.Direction = (1)
            objArcByCSECI.Restraint(0) = EntitiesCI.Restraints.Fixed

            ' From here each entity mirrors an upper one with Y negated, in reverse order, and
            ' this arc's centre moves to (PD/2 + T, +M).
            colLocalEntities.Add(New ArcByCSECI)
            objArcByCSECI = colLocalEntities(colLocalEntities.Count)
            objArcByCSECI.Xs = (Me.dblPitchDiameter / 2 - Me.dblSeatRadius * Math.Sin(Me.a * (Math.PI / 180))) + Me.dbl41Adder
            objArcByCSECI.Ys = (-(Me.dblSeatRadius * Math.Cos(Me.a * (Math.PI / 180))))
            objArcByCSECI.Xe = (Me.dblPitchDiameter / 2 + Me.T - Me.E * Math.Sin((Me.a - Me.b) * (Math.PI / 180))) + Me.dbl41Adder
            objArcByCSECI.Ye = (-((Me.E * Math.Cos((Me.a - Me.b) * (Math.PI / 180))) - Me.M))
            objArcByCSECI.Xc = (Me.dblPitchDiameter / 2 + Me.T) + Me.dbl41Adder
            objArcByCSECI.Yc = (Me.M)
            objArcByCSECI.Direction = (1)
            objArcByCSECI.Restraint(0) = EntitiesCI.Restraints.Fixed

            colLocalEntities.Add(New LineCI)
            objLineCI = colLocalEntities(colLocalEntities.Count)
            objLineCI.Xs = (Me.dblPitchDiameter / 2 + Me.T - Me.E * Math.Sin((Me.a - Me.b) * (Math.PI / 180))) + Me.dbl41Adder
            objLineCI.Ys = (-(Me.E * Math.Cos((Me.a - Me.b) * (Math.PI / 180))) + Me.M)
            objLineCI.Xe = (Me.dblPitchDiameter / 2 - Me.V) + Me.F * Math.Sin((Me.a - Me.b) * (Math.PI / 180)) + Me.dbl41Adder
            objLineCI.Ye = ((-Me.W) + Me.F * Math.Cos((Me.a - Me.b) * (Math.PI / 180)))
            objLineCI.Restraint(0) = EntitiesCI.Restraints.Fixed

            ' The end point is assigned before the start, but the arc still runs from the lower
            ' flank point to (X, -Y).
            colLocalEntities.Add(New ArcByCSECI)
            objArcByCSECI = colLocalEntities(colLocalEntities.Count)
            objArcByCSECI.Xe = (X) + Me.dbl41Adder
            objArcByCSECI.Ye = ((-Y))
            objArcByCSECI.Xs = (Me.dblPitchDiameter / 2 - Me.V) + Me.F * Math.Sin((Me.a - Me.b) * (Math.PI / 180)) + Me.dbl41Adder
            objArcByCSECI.Ys = ((-Me.W) + Me.F * Math.Cos((Me.a - Me.b) * (Math.PI / 180)))
            objArcByCSECI.Xc = (Me.dblPitchDiameter / 2 - Me.V) + Me.dbl41Adder
            objArcByCSECI.Yc = (-Me.W)
            objArcByCSECI.Direction = (-1)
            objArcByCSECI.Restraint(0) = EntitiesCI.Restraints.Fixed


            ' Outside DXF output, a last arc of radius Radius about (dbl41Adder, 0) joins (X, -Y)
            ' back to (X, Y) and closes the loop. For DXF it is omitted, so that list ends open at
            ' (X, -Y).
            If blnForDXF = False Then
                colLocalEntities.Add(New ArcByCSECI)
                objArcByCSECI = colLocalEntities(colLocalEntities.Count)
                objArcByCSECI.Xs = (X) + Me.dbl41Adder
                objArcByCSECI.Ys = ((-Y))
                objArcByCSECI.Xe = X + Me.dbl41Adder
                objArcByCSECI.Ye = (Y)
                objArcByCSECI.Xc = Me.dbl41Adder
                objArcByCSECI.Yc = 0
                objArcByCSECI.Direction = 1
                objArcByCSECI.Restraint(0) = EntitiesCI.Restraints.Fixed
            End If

            Return colLocalEntities

        End Get
        Set(ByVal Value As Collection)
            m_colToothEntities = Value
        End Set
    End Property

    ' ANSI_SILENTCHAIN
    Public Property colASMESilentChainToothEntities(ByVal blnForDXF As Boolean) As Collection

        Get

            ' The outline is built from seven reference points stored as rows of dblRadNorm, with
            ' column 0 as X and column 1 as Y. The lower half reuses those rows with Y negated.
            Dim dblCX As Double
            Dim dblCY As Double
            Dim dblRadAngle As Double
            Dim dblRadNorm(,) As Double = New Double(6, 1) {}

            Dim dblM As Double

            Dim objLineCI As New GearTrax.LineCI
            Dim objArcByCSECI As New GearTrax.ArcByCSECI

            Dim colLocalEntities As New Collection

            ' dblCX and dblCY are passed in here and read afterwards as the centre of the dblRt
            ' arcs.
            GetRtXY_SC(Me, dblCX, dblCY)

            ' Half the angular pitch in radians. Example: with 20 teeth it is PI / 20, about
            ' 0.157, i.e. 9 degrees. A tooth count of zero makes it infinite.
            dblRadAngle = Math.PI / intNumberofTeeth

            dblRadNorm(0, 0) = dblCX
            dblRadNorm(0, 1) = dblCY
            ' Row 1 is the point dblRt from the centre at the half-pitch angle. The outline begins
            ' there and the closing cap or DXF arc ends there.
            dblRadNorm(1, 0) = dblCX + (dblRt * Math.Cos(dblRadAngle))
            dblRadNorm(1, 1) = dblCY + (dblRt * Math.Sin(dblRadAngle))

            ' Row 2 is a second point on the same dblRt circle at the side angle, measured from
            ' the -Y direction; the straight flank starts here.
            dblRadNorm(2, 0) = dblCX + (dblRt * Math.Sin(dblSC_SideAngle_Rad))
            dblRadNorm(2, 1) = dblCY - (Math.Cos(dblSC_SideAngle_Rad) * dblRt)

            ' dblM is dblRb times the tangent of half of (90 degrees minus the side angle). It
            ' sets the fillet's tangent points in rows 4 and 5. Example: a 30 degree side angle
            ' gives tan(30 degrees) ≈ 0.577, so dblRb = 0.1 gives dblM ≈ 0.058.
            dblM = Math.Tan((Math.PI / 2 - Me.dblSC_SideAngle_Rad) / 2) * dblRb

            ' Row 3 is the fillet centre, dblRb right of the root line X = MHD / 2 - dblThk, at
            ' height dblBW / 2 - dblM. Row 5 is its tangent point on the root line at the same
            ' height. Row 4 is the flank tangent point, dblM from (root X, dblBW / 2) along the
            ' side angle.
            dblRadNorm(3, 1) = (dblBW / 2 - dblM)
            dblRadNorm(3, 0) = (MHD / 2 - dblThk) + (dblRb)

            dblRadNorm(4, 0) = ((MHD / 2 - dblThk) + Math.Cos(dblSC_SideAngle_Rad) * dblM)
            dblRadNorm(4, 1) = ((dblBW / 2) + Math.Sin(dblSC_SideAngle_Rad) * dblM)

            dblRadNorm(5, 1) = dblBW / 2 - dblM
            dblRadNorm(5, 0) = (MHD / 2 - dblThk)

            dblRadNorm(6, 0) = dblRadNorm(1, 0)
            dblRadNorm(6, 1) = -dblRadNorm(1, 1)

            DrawRoutines.RotatePointDBL(dblRadNorm(6, 0), dblRadNorm(6, 1), 0, 0, -(((2 * Math.PI) / intNumberofTeeth) / (Math.PI / 180)))

            ' Upper half: arc about the centre from row 1 to row 2, then a line to row 4, then the
            ' fillet arc to row 5.
            colLocalEntities.Add(New ArcByCSECI)
            objArcByCSECI = colLocalEntities(colLocalEntities.Count)
            objArcByCSECI.Xs = dblRadNorm(1, 0)
            objArcByCSECI.Ys = dblRadNorm(1, 1)
            objArcByCSECI.Xe = dblRadNorm(2, 0)
            objArcByCSECI.Ye = dblRadNorm(2, 1)
            objArcByCSECI.Xc = dblRadNorm(0, 0)
            objArcByCSECI.Yc = dblRadNorm(0, 1)
            objArcByCSECI.Direction = -1
            objArcByCSECI(0) = EntitiesCI.DimensionOrient.Diameter ' Prepare For User Input
            objArcByCSECI.DimensionName(0) = "SCToothR1"
            objArcByCSECI.DimX(0) = objLineCI.Ye / 2
            objArcByCSECI.DimY(0) = objLineCI.Xe * 2

            colLocalEntities.Add(New LineCI)
            objLineCI = colLocalEntities(colLocalEntities.Count)
            objLineCI.Xs = dblRadNorm(2, 0)
            objLineCI.Ys = dblRadNorm(2, 1)
            objLineCI.Xe = dblRadNorm(4, 0)
            objLineCI.Ye = dblRadNorm(4, 1)

            objLineCI(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal ' Prepare For User Input
            objLineCI.DimensionName(0) = "SCToothX1"
            objLineCI.DimX(0) = objLineCI.Ye * 2
            objLineCI.DimY(0) = (objLineCI.Xe + objLineCI.Xs) / 2

            objLineCI(1) = EntitiesCI.DimensionOrient.FreeLengthVertical ' Prepare For User Input
            objLineCI.DimensionName(1) = "SCToothY1"
            objLineCI.DimX(1) = (objLineCI.Ys + objLineCI.Ye) / 2
            objLineCI.DimY(1) = objLineCI.Xs * 4

            ' A distance of 1 back is the Rt arc just added; each later Tangent slot likewise
            ' pairs with the entity before it.
            objLineCI(2) = EntitiesCI.DimensionOrient.Tangent ' Prepare For User Input
            objLineCI.DimensionPartner(2) = 1


            colLocalEntities.Add(New ArcByCSECI)
            objArcByCSECI = colLocalEntities(colLocalEntities.Count)
            objArcByCSECI.Xs = dblRadNorm(4, 0)
            objArcByCSECI.Ys = dblRadNorm(4, 1)
            objArcByCSECI.Xe = dblRadNorm(5, 0)
            objArcByCSECI.Ye = dblRadNorm(5, 1)
            objArcByCSECI.Xc = dblRadNorm(3, 0)
            objArcByCSECI.Yc = dblRadNorm(3, 1)
            objArcByCSECI.Direction = 1
            objArcByCSECI(0) = EntitiesCI.DimensionOrient.Diameter ' Prepare For User Input
            objArcByCSECI.DimensionName(0) = "SCToothR2"
            objArcByCSECI.DimX(0) = objLineCI.Ye / 2
            objArcByCSECI.DimY(0) = objLineCI.Xe * 2
            objArcByCSECI(1) = EntitiesCI.DimensionOrient.Tangent ' Prepare For User Input
            objArcByCSECI.DimensionPartner(1) = 1


            ' Vertical root line from row 5 to its mirror. Its length is 2 * (dblBW / 2 - dblM);
            ' example: dblBW = 0.5 and dblM = 0.058 give 0.384.
            colLocalEntities.Add(New LineCI)
            objLineCI = colLocalEntities(colLocalEntities.Count)
            objLineCI.Xs = dblRadNorm(5, 0)
            objLineCI.Ys = dblRadNorm(5, 1)
            objLineCI.Xe = dblRadNorm(5, 0)
            objLineCI.Ye = -dblRadNorm(5, 1)
            objLineCI(0) = EntitiesCI.DimensionOrient.Horizontal ' Prepare For User Input
            objLineCI.DimensionName(0) = "SCToothRootX"
            objLineCI.DimX(0) = objLineCI.Ye / 2
            objLineCI.DimY(0) = objLineCI.Xe * 2
            objLineCI(1) = EntitiesCI.DimensionOrient.Vertical ' Prepare For User Input
            objLineCI.DimensionName(1) = "SCToothRootY"
            objLineCI.DimX(1) = objLineCI.Ye / 1.2
            objLineCI.DimY(1) = objLineCI.Xe * 1.2
            objLineCI.DimensionPartner(1) = 0
            objLineCI(2) = EntitiesCI.DimensionOrient.Tangent ' Prepare For User Input
            objLineCI.DimensionPartner(2) = 1
            objLineCI.Restraint(0) = EntitiesCI.Restraints.Vertical

            colLocalEntities.Add(New ArcByCSECI)
            objArcByCSECI = colLocalEntities(colLocalEntities.Count)
            objArcByCSECI.Xs = dblRadNorm(5, 0)
            objArcByCSECI.Ys = -dblRadNorm(5, 1)
            objArcByCSECI.Xe = dblRadNorm(4, 0)
            objArcByCSECI.Ye = -dblRadNorm(4, 1)
            objArcByCSECI.Xc = dblRadNorm(3, 0)
            objArcByCSECI.Yc = -dblRadNorm(3, 1)
            objArcByCSECI.Direction = 1
            ' Two back from this fifth entity is the upper fillet arc that it mirrors.
            objArcByCSECI(0) = EntitiesCI.DimensionOrient.Equal ' Require Equal For DXF
            objArcByCSECI.DimensionPartner(0) = 2

            objArcByCSECI.DimX(0) = objLineCI.Ye / 2
            objArcByCSECI.DimY(0) = objLineCI.Xe * 2
            objArcByCSECI(1) = EntitiesCI.DimensionOrient.Tangent ' Prepare For User Input
            objArcByCSECI.DimensionPartner(1) = 1


            colLocalEntities.Add(New LineCI)
            objLineCI = colLocalEntities(colLocalEntities.Count)
            objLineCI.Xs = dblRadNorm(4, 0)
            objLineCI.Ys = -dblRadNorm(4, 1)
            objLineCI.Xe = dblRadNorm(2, 0)
            objLineCI.Ye = -dblRadNorm(2, 1)
            objLineCI(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal ' Prepare For User Input
            objLineCI.DimensionName(0) = "SCToothX2"
            objLineCI.DimX(0) = objLineCI.Ye * 2
            objLineCI.DimY(0) = (objLineCI.Xe + objLineCI.Xs) / 2
            objLineCI(1) = EntitiesCI.DimensionOrient.FreeLengthVertical ' Prepare For User Input
            objLineCI.DimensionName(1) = "SCToothY2"
            objLineCI.DimX(1) = (objLineCI.Ys + objLineCI.Ye) / 2
            objLineCI.DimY(1) = objLineCI.Xs * 4
            objLineCI(2) = EntitiesCI.DimensionOrient.Tangent ' Prepare For User Input
            objLineCI.DimensionPartner(2) = 1

            colLocalEntities.Add(New ArcByCSECI)
            objArcByCSECI = colLocalEntities(colLocalEntities.Count)
            objArcByCSECI.Xs = dblRadNorm(2, 0)
            objArcByCSECI.Ys = -dblRadNorm(2, 1)
            objArcByCSECI.Xe = dblRadNorm(1, 0)
            objArcByCSECI.Ye = -dblRadNorm(1, 1)
            objArcByCSECI.Xc = dblRadNorm(0, 0)
            objArcByCSECI.Yc = -dblRadNorm(0, 1)
            objArcByCSECI.Direction = -1
            objArcByCSECI(0) = EntitiesCI.DimensionOrient.Equal ' Prepare For User Input ' Require Equal For DXF
            ' Six back from this seventh entity is the first Rt arc that it mirrors.
            objArcByCSECI.DimensionPartner(0) = 6
            objArcByCSECI.DimX(0) = objLineCI.Ye / 2
            objArcByCSECI.DimY(0) = objLineCI.Xe * 2
            objArcByCSECI(1) = EntitiesCI.DimensionOrient.Tangent ' Prepare For User Input
            objArcByCSECI.DimensionPartner(1) = 1

            ' Outside DXF output, two short lines close the tooth through a point on the X axis
            ' 0.1 * Inch beyond row 1's X, each with free length slots. For DXF, an arc about the
            ' origin joins row 1 to its mirror instead.
            If blnForDXF = False Then
                colLocalEntities.Add(New LineCI)
                objLineCI = colLocalEntities(colLocalEntities.Count)
                objLineCI.Xs = dblRadNorm(1, 0)
                objLineCI.Ys = -dblRadNorm(1, 1)
                objLineCI.Ye = 0
                objLineCI.Xe = dblRadNorm(1, 0) + (0.1 * Inch)
                objLineCI(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal ' Prepare For User Input
                objLineCI.DimensionName(0) = "SCToothCapX1"
                objLineCI.DimX(0) = objLineCI.Ye * 2
                objLineCI.DimY(0) = (objLineCI.Xe + objLineCI.Xs) / 2
                objLineCI(1) = EntitiesCI.DimensionOrient.FreeLengthVertical ' Prepare For User Input
                objLineCI.DimensionName(1) = "SCToothCapY1"
                objLineCI.DimX(1) = (objLineCI.Ys + objLineCI.Ye) / 2
                objLineCI.DimY(1) = objLineCI.Xs * 4

                colLocalEntities.Add(New LineCI)
                objLineCI = colLocalEntities(colLocalEntities.Count)
                objLineCI.Ys = 0
                objLineCI.Xs = dblRadNorm(1, 0) + (0.1 * Inch)
                objLineCI.Xe = dblRadNorm(1, 0)
                objLineCI.Ye = dblRadNorm(1, 1)
                objLineCI(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal ' Prepare For User Input
                objLineCI.DimensionName(0) = "SCToothCapX2"
                objLineCI.DimX(0) = objLineCI.Ye * 2
                objLineCI.DimY(0) = (objLineCI.Xe + objLineCI.Xs) / 2
                objLineCI(1) = EntitiesCI.DimensionOrient.FreeLengthVertical ' Prepare For User Input
                objLineCI.DimensionName(1) = "SCToothCapY2"
                objLineCI.DimX(1) = (objLineCI.Ys + objLineCI.Ye) / 2
                objLineCI.DimY(1) = objLineCI.Xs * 4
            Else
                Dim dblXs As Double = dblRadNorm(1, 0)
                Dim dblYs As Double = dblRadNorm(1, 1)
                colLocalEntities.Add(New ArcByCSECI)
                objArcByCSECI = colLocalEntities(colLocalEntities.Count)
                objArcByCSECI.Xs = dblRadNorm(1, 0)
                objArcByCSECI.Ys = dblRadNorm(1, 1)
                objArcByCSECI.Xe = dblRadNorm(1, 0)
                objArcByCSECI.Ye = -dblRadNorm(1, 1)
                objArcByCSECI.Xc = 0
                objArcByCSECI.Yc = 0
                objArcByCSECI.Direction = 1
            End If

            Return colLocalEntities

        End Get
        Set(ByVal Value As Collection)
            m_colToothEntities = Value
        End Set
    End Property

#End Region

End Class
