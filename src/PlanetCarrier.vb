' Models a planet carrier in a planetary gear assembly: it holds the carrier's outside diameter
' and thickness, edited as unit-formatted text and stored as numbers. It turns the assembly's
' planet count, planet angles and center distance into collections of sketch entities (axis
' circles, a base outline, a rectangular revolve profile). PartCAD wraps the base outline in an
' extrusion feature. RevolveCarrier draws the carrier and its planet axes onto a Graphics surface.
' Planet data comes from the inherited objAssemblyGearTeq, so it must be set before the orbit
' radius, PartCAD or the entity properties are read.
<Serializable()> Partial Public Class PlanetCarrier
    Inherits Mating
    Private m_intNumberOfPlanets As Integer = 3
    Private m_dblOrbitRadius As Double = 0
    Private m_dblPlanetPositions As Double()
    Private m_colCarrierBaseEntities As Collection
    Private m_dblRPM(0) As Double
    Private m_PlanetMode As Options.PlanetMode = Options.PlanetMode.None
    Private m_sngX(0), m_sngY(0), m_sngZ(0) As Single
    ''' <summary>
    ''' Stored as multiples of Inch; RevolveCarrier divides by Inch again to get drawing units.
    ''' </summary>
    Private m_dblCarrierThickness As Double = 0.25 * Inch
    Private m_dblCarrierOD As Double = 5 * Inch
    ''' <summary>
    ''' Excluded from serialization, so after deserializing it is Nothing, which is why
    ''' colRevolveEntitiesSE checks it before clearing it.
    ''' </summary>
    <NonSerialized()> Private m_colRevolveEntities As Collection

    ''' <summary>
    ''' The name goes into the inherited strName, which PartCAD uses as the part name.
    ''' </summary>
    Public Sub New(ByVal Name As String)
        MyBase.New()
        strName = Name
    End Sub

    <System.ComponentModel.Category("e Planet Carrier Geometry")>
    <System.ComponentModel.Description("")>
    Public Property Outside_Diameter() As String
        Get
            ' Formats to four decimals, with the LengthUnits text appended to the format pattern.
            Outside_Diameter = Format(dblCarrierOD, "0.0000" & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            ' The diameter changes only when blnValid comes back True, so text that fails to parse
            ' keeps the previous value.
            ExtractLinearValue(Value, dblValue, 4, LengthUnits, blnValid)
            If blnValid Then dblCarrierOD = dblValue
        End Set
    End Property
    <System.ComponentModel.Category("e Planet Carrier Geometry")>
    <System.ComponentModel.Description("")>
    Public Property Outside_Thickness() As String
        Get
            Outside_Thickness = Format(dblCarrierThickness, "0.0000" & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnValid As Boolean
            ExtractLinearValue(Value, dblValue, 4, LengthUnits, blnValid)
            ' As with the diameter, text that fails to parse leaves the thickness unchanged.
            If blnValid Then dblCarrierThickness = dblValue
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Overloads Property dblPitchDiameter() As Single
        Get
            ' Always reports 1, and assignments are discarded.
            dblPitchDiameter = 1
        End Get
        Set(value As Single)
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Overloads Property dblCarrierThickness() As Double
        Get
            dblCarrierThickness = m_dblCarrierThickness
        End Get
        Set(ByVal Value As Double)
            m_dblCarrierThickness = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Overloads Property dblCarrierOD() As Double
        Get
            dblCarrierOD = m_dblCarrierOD
        End Get
        Set(ByVal Value As Double)
            m_dblCarrierOD = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Overloads Property intNumberOfTeeth() As Integer
        Get
            ' Always reports 360 and has no setter.
            intNumberOfTeeth = 360
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblOrbitRadius() As Double
        Get
            ' Uses the first planet's actual center distance when it is positive, otherwise the
            ' second's, otherwise 1. For example, 0 and 2.5 give 2.5.
            If objAssemblyGearTeq.apPlanet_1.dblCenterDistanceActual > 0 Then
                dblOrbitRadius = objAssemblyGearTeq.apPlanet_1.dblCenterDistanceActual
            ElseIf objAssemblyGearTeq.apPlanet_2.dblCenterDistanceActual > 0 Then
                dblOrbitRadius = objAssemblyGearTeq.apPlanet_2.dblCenterDistanceActual
            Else
                dblOrbitRadius = 1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Default indexed property. It builds a fresh collection of fixed circles, one per planet,
    ''' placed on the orbit radius at each planet's angle. dblPlanetPositions needs at least
    ''' intPlanets entries, and intPlanets of 0 gives an empty collection. The setter stores into
    ''' m_colCarrierBaseEntities, which this getter never reads.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Default Public Overloads Property colCarrierAxisEntities(ByVal intPlanets As Short, ByVal dblPlanetPositions As Double()) As Collection
        Get
            Dim dblRadius As Double = Inch
            Dim dblX, dblY As Double
            Dim dblOrbitRadius As Double
            dblOrbitRadius = Me.dblOrbitRadius
            Dim objCircle As New CircleCI
            Dim colCarrierEntities As New Collection
            Dim I As Short
            Dim dblAngle As Double
            For I = 0 To intPlanets - 1
                dblAngle = dblPlanetPositions(I)
                ' Multiplying by π/180 converts the angle from degrees to radians. For example,
                ' 90° with an orbit radius of 2 places the circle at about (0, 2).
                dblX = Math.Cos((dblAngle) * 0.017453292519943295) * dblOrbitRadius
                dblY = Math.Sin((dblAngle) * 0.017453292519943295) * dblOrbitRadius

                colCarrierEntities.Add(New CircleCI)
                ' Collection is 1-based, so item Count is the circle just added, and objCircle now
                ' refers to that member rather than the instance created above.
                objCircle = colCarrierEntities(colCarrierEntities.Count)
                objCircle.Xc = dblX
                objCircle.Yc = dblY
                objCircle.Diameter = 0.125 / Inch
                objCircle.Restraint(0) = EntitiesCI.Restraints.Fixed
            Next

            colCarrierAxisEntities = colCarrierEntities
        End Get
        Set(ByVal Value As Collection)
            m_colCarrierBaseEntities = Value
        End Set
    End Property
    ''' <summary>
    ''' Ignores every argument and returns a single circle at the origin whose diameter is the
    ''' current carrier outside diameter.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property colCarrierBaseEntitiesSE(ByVal intPlanets As Short, ByVal dblPlanetPositions As Double(), ByVal dblCenterDistance As Double, ByVal dblPitchVariation As Double) As Collection
        Get
            Dim objCircle As New CircleCI
            Dim colCarrierEntities As New Collection
            objCircle.Xc = 0
            objCircle.Yc = 0
            objCircle.Zc = 0
            objCircle.Diameter = dblCarrierOD
            colCarrierEntities.Add(objCircle)
            colCarrierBaseEntitiesSE = colCarrierEntities
        End Get
        Set(ByVal Value As Collection)
            m_colCarrierBaseEntities = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the carrier's base outline, chosen by planet count. One or two planets give lines
    ''' and arcs around the origin. Three or more give a polygon through the planet centers. Zero or
    ''' a negative count gives Nothing. Each call builds a new collection.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property colCarrierBaseEntities(ByVal intPlanets As Short, ByVal dblPlanetPositions As Double(), ByVal dblCenterDistance As Double, ByVal dblPitchVariation As Double) As Collection
        Get
            Dim dblRadius As Double = Inch
            Dim dblX1, dblY1, dblX2, dblY2 As Double 'variables used for arcs - either start or end point
            Dim dblAngle As Double
            Dim dblGearPitchRadius As Double = 1

            Dim objLine As New LineCI
            Dim objArcByCSE As New ArcByCSECI
            Dim colCarrierEntities As New Collection

            If intPlanets > 0 And intPlanets < 3 Then
                ' For one or two planets the outline half-width is a quarter of dblPitchVariation.
                ' For example, 2 with a center distance of 3 gives 0.5, and 0.5/3 is the ratio
                ' passed to Formulas.ArcSin.
                dblGearPitchRadius = dblPitchVariation / 4
                dblX1 = dblCenterDistance
                dblY1 = 0.0#
                dblAngle = Formulas.ArcSin(dblGearPitchRadius / dblX1)
                ' Point 2 is stepped back from (X1, 0) by the sine and cosine of that angle times
                ' the half-width, giving the upper corner where the straight sides meet the arc.
                dblX2 = dblX1 - Math.Sin(dblAngle) * dblGearPitchRadius
                dblY2 = Math.Cos(dblAngle) * dblGearPitchRadius
            ElseIf intPlanets <= 2 Then
                Return Nothing
            End If

            ' One planet yields a closed three-entity loop: a line from (X1,0) up to (X2,Y2), an
            ' arc about the origin down to (X2,-Y2), and a line back to (X1,0).
            If intPlanets = 1 Then
                colCarrierEntities.Add(New LineCI)
                objLine = colCarrierEntities(colCarrierEntities.Count)
                objLine.Xs = dblX1
                objLine.Ys = 0
                objLine.Xe = dblX2
                objLine.Ye = dblY2
                objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Vertical
                objLine.DimensionPartner(0) = 0

                colCarrierEntities.Add(New ArcByCSECI)
                objArcByCSE = colCarrierEntities(colCarrierEntities.Count)
                objArcByCSE.Xs = dblX2
                objArcByCSE.Ys = dblY2
                objArcByCSE.Xe = dblX2
                objArcByCSE.Ye = -dblY2
                objArcByCSE.Xc = 0
                objArcByCSE.Yc = 0
                objArcByCSE.Direction = 1
                objArcByCSE.DimensionOrient(0) = EntitiesCI.DimensionOrient.Diameter
                objArcByCSE.DimensionOrient(1) = EntitiesCI.DimensionOrient.Tangent
                objArcByCSE.DimensionPartner(1) = 1

                colCarrierEntities.Add(New LineCI)
                objLine = colCarrierEntities(colCarrierEntities.Count)
                objLine.Xs = dblX2
                objLine.Ys = -dblY2
                objLine.Xe = dblX1
                objLine.Ye = dblY1
                objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Vertical
                objLine.DimensionPartner(0) = 0

            ElseIf intPlanets = 2 Then
                colCarrierEntities.Add(New LineCI)
                objLine = colCarrierEntities(colCarrierEntities.Count)
                objLine.Xs = dblX1
                objLine.Ys = 0
                objLine.Xe = dblX2
                objLine.Ye = dblY2
                objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Vertical
                objLine.DimensionPartner(0) = 0

                colCarrierEntities.Add(New ArcByCSECI)
                objArcByCSE = colCarrierEntities(colCarrierEntities.Count)
                objArcByCSE.Xs = dblX2
                objArcByCSE.Ys = dblY2
                objArcByCSE.Xe = -dblX2
                objArcByCSE.Ye = dblY2
                objArcByCSE.Xc = 0
                objArcByCSE.Yc = 0
                objArcByCSE.Direction = 1
                objArcByCSE.DimensionOrient(0) = EntitiesCI.DimensionOrient.Diameter
                objArcByCSE.DimensionOrient(1) = EntitiesCI.DimensionOrient.Tangent
                objArcByCSE.DimensionPartner(1) = 1

                colCarrierEntities.Add(New LineCI)
                objLine = colCarrierEntities(colCarrierEntities.Count)
                objLine.Xs = -dblX2
                objLine.Ys = dblY2
                objLine.Xe = -dblX1
                objLine.Ye = 0
                objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Vertical
                objLine.DimensionPartner(0) = 0

                colCarrierEntities.Add(New LineCI)
                objLine = colCarrierEntities(colCarrierEntities.Count)
                objLine.Xs = -dblX1
                objLine.Ys = 0
                objLine.Xe = -dblX2
                objLine.Ye = -dblY2
                objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Vertical
                objLine.DimensionPartner(0) = 0

                colCarrierEntities.Add(New ArcByCSECI)
                objArcByCSE = colCarrierEntities(colCarrierEntities.Count)
                objArcByCSE.Xs = -dblX2
                objArcByCSE.Ys = -dblY2
                objArcByCSE.Xe = dblX2
                objArcByCSE.Ye = -dblY2
                objArcByCSE.Xc = 0
                objArcByCSE.Yc = 0
                objArcByCSE.Direction = 1
                objArcByCSE.DimensionOrient(0) = EntitiesCI.DimensionOrient.Diameter
                objArcByCSE.DimensionOrient(1) = EntitiesCI.DimensionOrient.Tangent
                objArcByCSE.DimensionPartner(1) = 1

                colCarrierEntities.Add(New LineCI)
                objLine = colCarrierEntities(colCarrierEntities.Count)
                objLine.Xs = dblX2
                objLine.Ys = -dblY2
                objLine.Xe = dblX1
                objLine.Ye = 0
                objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Vertical
                objLine.DimensionPartner(0) = 0

            ElseIf intPlanets > 2 Then
                dblGearPitchRadius = dblCenterDistance
                dblX1 = dblGearPitchRadius
                dblY1 = 0.0#
                For I As Short = 0 To intPlanets - 1
                    dblAngle = dblPlanetPositions(I)
                    dblX2 = Math.Cos((dblAngle) * 0.017453292519943295) * dblGearPitchRadius
                    dblY2 = Math.Sin((dblAngle) * 0.017453292519943295) * dblGearPitchRadius

                    colCarrierEntities.Add(New LineCI)
                    objLine = colCarrierEntities(colCarrierEntities.Count)
                    objLine.Xs = dblX1
                    objLine.Ys = dblY1
                    objLine.Xe = dblX2
                    objLine.Ye = dblY2
                    objLine.Restraint(0) = EntitiesCI.Restraints.Fixed
                    dblX1 = dblX2
                    dblY1 = dblY2
                Next
                ' The closing line runs from the last planet center back to (centerDistance, 0) so
                ' the profile forms a closed loop.
                colCarrierEntities.Add(New LineCI)
                objLine = colCarrierEntities(colCarrierEntities.Count)
                objLine.Xs = dblX2
                objLine.Ys = dblY2
                objLine.Xe = dblGearPitchRadius
                objLine.Ye = 0
                objLine.Restraint(0) = EntitiesCI.Restraints.Fixed
            End If
            colCarrierBaseEntities = colCarrierEntities
        End Get
        Set(ByVal Value As Collection)
            m_colCarrierBaseEntities = Value
        End Set
    End Property
    ''' <summary>
    ''' Builds a part named after strName whose base is a non-cut extrusion on the Front plane of
    ''' the base outline. The outline uses the assembly's planet count and angles, dblOrbitRadius as
    ''' the center distance, and the first planet's pitch diameter as dblPitchVariation.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property PartCAD(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            Dim partTeq As New PartFeaturesALL
            partTeq.Units = Inch
            partTeq.PartName = strName
            partTeq.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
            partTeq.SketchExtrudeBase.SketchCI.Entities = colCarrierBaseEntities(objAssemblyGearTeq.intPlanets, objAssemblyGearTeq.dblPlanetPositions, dblOrbitRadius, objAssemblyGearTeq.apPlanet_1.objComponent.dblPitchDiameter)
            partTeq.SketchExtrudeBase.IsCut = False
            partTeq.SketchExtrudeBase.Depth1 = 0.1 / Inch
            partTeq.SketchExtrudeBase.Depth2 = 0.1 / Inch
            partTeq.SketchExtrudeBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            PartCAD = partTeq
        End Get
    End Property
    ''' <summary>
    ''' Empties any stored revolve collection, then returns a new four-line rectangle (0,0) → (0,R)
    ''' → (T,R) → (T,0) → (0,0), where R is half the outside diameter and T is the thickness. For
    ''' example, a diameter of 5 and a thickness of 0.25 give a 0.25 by 2.5 profile. The lines carry
    ''' the dimension names Side1, OutsideRadius and Side2 with their label positions.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property colRevolveEntitiesSE(ByVal myAP As AssyPosition) As Collection
        Get
            Dim dblRadius As Double = Inch
            Dim dblCarrierThickness As Double = Me.dblCarrierThickness
            Dim dblCarrierRadius As Double
            dblCarrierRadius = dblCarrierOD / 2
            Dim i As Short
            If m_colRevolveEntities IsNot Nothing Then
                ' The For bound is evaluated once, so removing item 1 Count times empties the
                ' collection even though Count shrinks.
                For i = 1 To m_colRevolveEntities.Count
                    m_colRevolveEntities.Remove(1)
                Next
            End If
            Dim objLine As New LineCI
            Dim colCarrierEntities As New Collection

            colCarrierEntities.Add(New LineCI)
            objLine = colCarrierEntities(colCarrierEntities.Count)
            objLine.Xs = 0
            objLine.Ys = 0.0#
            objLine.Xe = 0
            objLine.Ye = dblCarrierRadius
            objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Horizontal
            objLine.DimensionPartner(0) = 0
            objLine.DimensionName(0) = "Side1"
            objLine.DimX(0) = dblCarrierRadius / 2
            objLine.DimY(0) = dblCarrierThickness / 2

            colCarrierEntities.Add(New LineCI)
            objLine = colCarrierEntities(colCarrierEntities.Count)
            objLine.Xs = 0
            objLine.Ys = dblCarrierRadius
            objLine.Xe = dblCarrierThickness
            objLine.Ye = dblCarrierRadius
            objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
            objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Vertical
            objLine.DimensionPartner(0) = 0
            objLine.DimensionName(0) = "OutsideRadius"
            objLine.DimX(0) = dblCarrierThickness * 2
            objLine.DimY(0) = dblCarrierRadius * 2

            colCarrierEntities.Add(New LineCI)
            objLine = colCarrierEntities(colCarrierEntities.Count)
            objLine.Xs = dblCarrierThickness
            objLine.Ys = dblCarrierRadius
            objLine.Xe = dblCarrierThickness
            objLine.Ye = 0.0#
            objLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            objLine.DimensionOrient(0) = EntitiesCI.DimensionOrient.Horizontal
            objLine.DimensionName(0) = "Side2"
            objLine.DimX(0) = dblCarrierRadius / 2
            objLine.DimY(0) = -dblCarrierThickness / 2

            colCarrierEntities.Add(New LineCI)
            objLine = colCarrierEntities(colCarrierEntities.Count)
            objLine.Xs = dblCarrierThickness
            objLine.Ys = 0.0#
            objLine.Xe = 0.0#
            objLine.Ye = 0.0#
            objLine.Restraint(0) = EntitiesCI.Restraints.Horizontal

            colRevolveEntitiesSE = colCarrierEntities
        End Get
        Set(ByVal Value As Collection)
            m_colRevolveEntities = Value
        End Set
    End Property
    ''' <summary>
    ''' Draws the carrier as a cylinder centered on the assembly position with a half-transparent
    ''' pen. It then draws one dash-dot axis line per planet at the orbit radius, running along Z
    ''' from +thickness to -(assembly Z + thickness). All lengths are divided by the carrier's Inch
    ''' value before drawing.
    ''' </summary>
    Public Shared Sub RevolveCarrier(ByVal myAssy As AssemblyGTX, ByVal myAP As AssyPosition, ByVal PC As PlanetCarrier, ByVal myInstance As Integer, ByVal G As System.Drawing.Graphics, ByVal myPen As System.Drawing.Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        Dim dblX, dblY As Double
        Dim I As Short
        Dim dblAngle As Double
        Dim myPen2 As New System.Drawing.Pen(myPen.Color, 1 / G.DpiX)
        ' GDI+ reads DashPattern entries as multiples of the pen width, giving a long dash, gap,
        ' short dash, gap.
        Dim myDashArray() As Single = New Single() {8, 4, 2, 4}
        myPen2.DashPattern = myDashArray
        Dim PenBlack As New System.Drawing.Pen(System.Drawing.Color.Black, 2 / G.DpiX)

        Dim Inch As Single = PC.Inch
        Dim myPen3 As New System.Drawing.Pen(myPen.Color, 1 / G.DpiX)
        ' Alpha 120 of 255 lets parts drawn behind the carrier outline show through.
        myPen3.Color = System.Drawing.Color.FromArgb(120, myPen.Color)
        Call DrawCyclinder3d(G, PC.m_dblCarrierOD / Inch, 0, PC.dblCarrierThickness / 2 / Inch, -PC.dblCarrierThickness / 2 / Inch, myAP.dblX, myAP.dblY, myAP.dblZ / Inch, myPen3, "Z"c, sngEW, sngNS, Scale)
        For I = 0 To myAssy.Number_of_Planets - 1
            dblAngle = myAssy.dblPlanetPosition(I)
            dblX = Math.Cos((dblAngle) * 0.017453292519943295) * PC.dblOrbitRadius / Inch
            dblY = Math.Sin((dblAngle) * 0.017453292519943295) * PC.dblOrbitRadius / Inch
            ' Figures 10, 11 and 12 pass the mate compensation angle unchanged; every other planet
            ' mode passes it negated.
            If myAssy.Mode_Planet = Options.PlanetMode.Figure_10 Or myAssy.Mode_Planet = Options.PlanetMode.Figure_11 Or myAssy.Mode_Planet = Options.PlanetMode.Figure_12 Then
                Call DrawLine3d(G, myPen2, dblX, dblY, PC.dblCarrierThickness / Inch, dblX, dblY, -myAP.dblZ / Inch - PC.dblCarrierThickness / Inch, myAP.dblX, myAP.dblY, myAP.dblZ / Inch, 0, sngEW, sngNS, myAP.sngMateCompensateAngle, Scale, 1)
            Else
                Call DrawLine3d(G, myPen2, dblX, dblY, PC.dblCarrierThickness / Inch, dblX, dblY, -myAP.dblZ / Inch - PC.dblCarrierThickness / Inch, myAP.dblX, myAP.dblY, myAP.dblZ / Inch, 0, sngEW, sngNS, -myAP.sngMateCompensateAngle, Scale, 1)
            End If

        Next
        ' Only the pens created here are disposed; myPen belongs to the caller.
        myPen2.Dispose()
        PenBlack.Dispose()
        myPen3.Dispose()
    End Sub

End Class
