Imports System.ComponentModel
Imports GearTrax.OrderedPropertyGrid

''' <summary>
''' A cycloidal set: a lobed disc of N lobes running on a ring of N + 1 pins (speed reducer,
''' Cycloidal_Parallel), or an external lobed member in an internal lobed ring (Dual_Cycloidal).
''' The lobe flank is the trochoid traced at the eccentric radius E by a circle of radius
''' r2 = R / (N + 1) rolling on a base circle r1 = N R / (N + 1) (R: pitch radius of the pins),
''' offset by the pin radius plus the clearance. Lengths are in part units (Inch = 1 or 25.4).
''' </summary>
<Serializable()> Public Class CycloidalSet
    Inherits Mating

#Region "Enumerations"
    Public Enum TypeOfSet
        Cycloidal_Parallel = 0
        Dual_Cycloidal = 1
    End Enum

    ''' <summary>Epicycloidal: the rolling circle rolls outside the base circle (N + 1 pins); hypocycloidal: inside (N - 1 pins).</summary>
    Public Enum CycloidTangency
        Epicycloidal = 0
        Hypocycloidal = 1
    End Enum
#End Region

#Region "Private Variables"
    Private m_Type As TypeOfSet = TypeOfSet.Cycloidal_Parallel
    Private m_Tangency As CycloidTangency = CycloidTangency.Epicycloidal
    Private m_Create As CycloidalCreation = CycloidalCreation.Both_models_only
    Private m_intLobes As Int16 = 12
    Private m_intPointsPerLobes As Int16 = 12
    Private m_dblPitchDiameter As Double = 4
    Private m_dblPinDiameter As Double = 0.25
    Private m_dblEccentricRadius As Double = 0.1
    Private m_dblThickness As Double = 0.5
    Private m_dblBore As Double = 1
    Private m_dblClearance As Double
    Public Annotation As New AnnotationCycloidal
#End Region

    Public Sub New(ByVal Name As String)
        strName = Name
    End Sub

#Region "Units"
    ''' <summary>Switching units rescales every length.</summary>
    <Category("b Part Modeling"), PropertyOrder(3), Description("Sets the units for the component, select inches or mm.")>
    Public Overrides Property Units() As ciUnits
        Get
            Return m_intUnits
        End Get
        Set(ByVal value As ciUnits)
            If value = m_intUnits Then Exit Property
            Dim f As Double = If(value = ciUnits.Inches, 1 / 25.4, 25.4)
            m_intUnits = value
            m_dblPitchDiameter *= f : m_dblPinDiameter *= f : m_dblEccentricRadius *= f
            m_dblThickness *= f : m_dblBore *= f : m_dblClearance *= f
        End Set
    End Property

    <Browsable(False)> Public Overrides ReadOnly Property strDecimals() As String
        Get
            Return If(m_intUnits = ciUnits.Inches, "0.0000", "0.000")
        End Get
    End Property

    Private Function L(ByVal d As Double) As String
        Return Format(d, strDecimals) & LengthUnits
    End Function

    Private Sub SetL(ByVal value As String, ByRef dblField As Double, Optional ByVal blnAllowZero As Boolean = False)
        Dim tmp As Double, blnValid As Boolean
        Default1.ExtractLinearValue(value, tmp, 4, LengthUnits, blnValid)
        If blnValid AndAlso (tmp > 0 OrElse (blnAllowZero AndAlso tmp = 0)) Then dblField = tmp
    End Sub
#End Region

#Region "Inputs"
    <Category("a Cycloidal"), PropertyOrder(0), Description("Speed reducer (lobes and pins) or dual cycloidal set.")>
    Public Property Type_of_Set() As TypeOfSet
        Get
            Return m_Type
        End Get
        Set(ByVal value As TypeOfSet)
            m_Type = value
        End Set
    End Property

    <Category("a Cycloidal"), PropertyOrder(1), Description("Rolling circle outside (epicycloidal) or inside (hypocycloidal) the base circle.")>
    Public Property Tangency() As CycloidTangency
        Get
            Return m_Tangency
        End Get
        Set(ByVal value As CycloidTangency)
            m_Tangency = value
        End Set
    End Property

    <Category("b Part Modeling"), PropertyOrder(10), Description("Which models are built in CAD.")>
    Public Property Create_Lobes_and_or_Pins() As CycloidalCreation
        Get
            Return m_Create
        End Get
        Set(ByVal value As CycloidalCreation)
            m_Create = value
        End Set
    End Property

    <Browsable(False)> Public Property intLobes() As Int16
        Get
            Return m_intLobes
        End Get
        Set(ByVal value As Int16)
            If value >= 2 And value < 1000 Then m_intLobes = value
        End Set
    End Property

    <Category("a Cycloidal"), PropertyOrder(10), Description("Number of lobes of the disc.")>
    Public ReadOnly Property Number_of_Lobes() As String
        Get
            Return intLobes.ToString
        End Get
    End Property

    ''' <summary>Pins on the ring: one more than the lobes (epicycloidal), one fewer (hypocycloidal).</summary>
    <Browsable(False)> Public ReadOnly Property intPins() As Int32
        Get
            Return If(Tangency = CycloidTangency.Epicycloidal, intLobes + 1, intLobes - 1)
        End Get
    End Property

    <Browsable(False)> Public Property intPointsPerLobes() As Int16
        Get
            Return m_intPointsPerLobes
        End Get
        Set(ByVal value As Int16)
            If value >= 4 Then m_intPointsPerLobes = value
        End Set
    End Property

    <Browsable(False)> Public Property dblPitchDiameter() As Double
        Get
            Return m_dblPitchDiameter
        End Get
        Set(ByVal value As Double)
            If value > 0 Then m_dblPitchDiameter = value
        End Set
    End Property

    <Category("a Cycloidal"), PropertyOrder(23), Description("Pitch diameter of the pins.")>
    Public Property Pitch_Diameter() As String
        Get
            Return L(m_dblPitchDiameter)
        End Get
        Set(ByVal value As String)
            SetL(value, m_dblPitchDiameter)
        End Set
    End Property

    <Browsable(False)> Public Property dblPinDiameter() As Double
        Get
            Return m_dblPinDiameter
        End Get
        Set(ByVal value As Double)
            If value > 0 Then m_dblPinDiameter = value
        End Set
    End Property

    <Category("a Cycloidal"), PropertyOrder(22), Description("Diameter of the pins.")>
    Public Property Pin_Diameter() As String
        Get
            Return L(m_dblPinDiameter)
        End Get
        Set(ByVal value As String)
            SetL(value, m_dblPinDiameter)
        End Set
    End Property

    <Browsable(False)> Public Property dblEccentricRadius() As Double
        Get
            Return m_dblEccentricRadius
        End Get
        Set(ByVal value As Double)
            If value > 0 Then m_dblEccentricRadius = value
        End Set
    End Property

    <Category("a Cycloidal"), PropertyOrder(20), Description("Eccentricity of the disc, the radius the tracing point sits from the rolling circle's centre.")>
    Public Property Eccentric_Radius() As String
        Get
            Return L(m_dblEccentricRadius)
        End Get
        Set(ByVal value As String)
            SetL(value, m_dblEccentricRadius)
        End Set
    End Property

    <Category("a Cycloidal"), PropertyOrder(27), Description("Thickness of the disc and length of the pins.")>
    Public Property Thickness() As String
        Get
            Return L(m_dblThickness)
        End Get
        Set(ByVal value As String)
            SetL(value, m_dblThickness)
        End Set
    End Property

    <Category("a Cycloidal"), PropertyOrder(28), Description("Bore of the disc.")>
    Public Property Bore() As String
        Get
            Return L(m_dblBore)
        End Get
        Set(ByVal value As String)
            SetL(value, m_dblBore, True)
        End Set
    End Property

    <Category("a Cycloidal"), PropertyOrder(29), Description("Clearance added to the pin radius when the lobe flank is offset.")>
    Public Property Clearance() As String
        Get
            Return L(m_dblClearance)
        End Get
        Set(ByVal value As String)
            SetL(value, m_dblClearance, True)
        End Set
    End Property
#End Region

#Region "Derived"
    ''' <summary>Base circle radius r1 = N R / (N + 1) (R / (N - 1) times N for hypocycloidal).</summary>
    <Browsable(False)> Public ReadOnly Property dblR1() As Double
        Get
            Return intLobes * dblR2
        End Get
    End Property

    ''' <summary>Rolling circle radius r2 = R / pins.</summary>
    <Browsable(False)> Public ReadOnly Property dblR2() As Double
        Get
            Return m_dblPitchDiameter / 2 / intPins
        End Get
    End Property

    <Category("a Cycloidal"), PropertyOrder(21), Description("Base circle radius of the lobes.")>
    Public ReadOnly Property r1() As String
        Get
            Return L(dblR1)
        End Get
    End Property

    <Category("a Cycloidal"), PropertyOrder(24), Description("Rolling circle radius.")>
    Public ReadOnly Property r2() As String
        Get
            Return L(dblR2)
        End Get
    End Property

    ''' <summary>Reduction ratio with the pins fixed: the disc turns once backwards for N turns of the eccentric.</summary>
    <Category("a Cycloidal"), PropertyOrder(12), Description("Reduction ratio.")>
    Public ReadOnly Property Ratio() As String
        Get
            Return intLobes & ":1"
        End Get
    End Property

    ''' <summary>
    ''' One point of the lobe flank at parameter t (one turn for 0..2 pi): the trochoid point
    ''' (R cos t - s E cos(Np t), R sin t - E sin(Np t)), s = 1 epicycloidal, -1 hypocycloidal,
    ''' moved towards the disc along the normal by the pin radius plus the clearance.
    ''' </summary>
    Public Sub GetLobePoint(ByVal t As Double, ByRef x As Double, ByRef y As Double)
        Dim R As Double = m_dblPitchDiameter / 2, E As Double = m_dblEccentricRadius
        Dim s As Double = If(Tangency = CycloidTangency.Epicycloidal, 1, -1)
        Dim Np As Double = intPins
        Dim px As Double = R * Math.Cos(t) - s * E * Math.Cos(Np * t)
        Dim py As Double = R * Math.Sin(t) - E * Math.Sin(Np * t)
        Dim dx As Double = -R * Math.Sin(t) + s * E * Np * Math.Sin(Np * t)
        Dim dy As Double = R * Math.Cos(t) - E * Np * Math.Cos(Np * t)
        Dim dL As Double = Math.Sqrt(dx * dx + dy * dy)
        Dim rOff As Double = m_dblPinDiameter / 2 + m_dblClearance
        x = px - rOff * dy / dL
        y = py + rOff * dx / dL
    End Sub

    ''' <summary>The whole lobed disc as x, y pairs, intPointsPerLobes per lobe, closed (last point = first).</summary>
    <Browsable(False)> Public ReadOnly Property myDB() As Double()
        Get
            Dim n As Int32 = CInt(intLobes) * intPointsPerLobes
            Dim DB(2 * n + 1) As Double
            For i As Int32 = 0 To n
                GetLobePoint(2 * Math.PI * i / n, DB(2 * i), DB(2 * i + 1))
            Next
            Return DB
        End Get
    End Property

    ''' <summary>
    ''' The internal ring of the dual set: its inner edge is the pin circle with a half pin standing
    ''' in at every pin position, r = R cos d - sqrt(rp^2 - R^2 sin^2 d) within a pin (d: angle from
    ''' the pin centre), else R.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property myDB2() As Double()
        Get
            Dim n As Int32 = intPins * CInt(intPointsPerLobes)
            Dim DB(2 * n + 1) As Double
            Dim R As Double = m_dblPitchDiameter / 2, rp As Double = m_dblPinDiameter / 2
            For i As Int32 = 0 To n
                Dim th As Double = 2 * Math.PI * i / n
                Dim d As Double = th - Math.Round(th * intPins / (2 * Math.PI)) * 2 * Math.PI / intPins
                Dim q As Double = rp * rp - (R * Math.Sin(d)) ^ 2
                Dim rr As Double = If(q > 0 AndAlso Math.Cos(d) > 0, R * Math.Cos(d) - Math.Sqrt(q), R)
                DB(2 * i) = rr * Math.Cos(th) : DB(2 * i + 1) = rr * Math.Sin(th)
            Next
            Return DB
        End Get
    End Property
#End Region

#Region "CAD"
    Private Function ProfileEntities(ByVal DB() As Double) As Microsoft.VisualBasic.Collection
        Dim col As New Microsoft.VisualBasic.Collection
        Dim mySpline As New SplineCI
        mySpline.DB = DB
        mySpline.Construction = False
        mySpline.Is2d = True
        col.Add(mySpline)
        Return col
    End Function

    Private Function CircleEntities(ByVal dblDiameter As Double, ByVal dblX As Double, ByVal dblY As Double) As Microsoft.VisualBasic.Collection
        Dim col As New Microsoft.VisualBasic.Collection
        Dim myCircle As New CircleCI
        myCircle.Xc = dblX : myCircle.Yc = dblY : myCircle.Zc = 0
        myCircle.Diameter = dblDiameter
        myCircle.Orientation(0) = EntitiesCI.DimensionOrient.Diameter
        myCircle.DimX(0) = dblX + dblDiameter : myCircle.DimY(0) = dblY + dblDiameter
        col.Add(myCircle)
        Return col
    End Function

    ''' <summary>A plate of the given outline extruded to the thickness, with the bore cut through.</summary>
    Private Function Plate(ByVal strPart As String, ByVal colOutline As Microsoft.VisualBasic.Collection, ByVal dblBoreDia As Double) As PartFeaturesALL
        Dim myPart As New PartFeaturesALL With {.Units = Inch, .PartName = strName & strPart}
        With myPart.SketchExtrudeBase
            .SketchCI.Entities = colOutline
            .SketchCI.SketchName = "BaseSketch" & strPart
            .SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            .IsCut = False
            .Depth1 = m_dblThickness / 2 : .Depth2 = m_dblThickness / 2
            .intSideSE = 1
            .Name = Name_Component & strPart
        End With
        If dblBoreDia > 0 Then
            With myPart.SketchExtrudeTooth
                .SketchCI.Entities = CircleEntities(dblBoreDia, 0, 0)
                .SketchCI.SketchName = "BoreSketch" & strPart
                .SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                .IsCut = True
                .Depth1 = m_dblThickness / 2 : .Depth2 = m_dblThickness / 2
                .intSideSE = 1
                .Name = "BoreCut" & strPart
            End With
        End If
        Return myPart
    End Function

    ''' <summary>The lobed disc with its bore.</summary>
    Public ReadOnly Property PartCADLobes(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            Return Plate("Lobes", ProfileEntities(myDB), m_dblBore)
        End Get
    End Property

    ''' <summary>The external lobed member of a dual set.</summary>
    Public ReadOnly Property PartCAD(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            Return Plate("EXT", ProfileEntities(myDB), m_dblBore)
        End Get
    End Property

    ''' <summary>The internal ring of a dual set: a disc of the pin circle plus two pin diameters with the lobed ring outline cut out.</summary>
    Public ReadOnly Property PartCADLobesINT(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            Dim myPart As PartFeaturesALL = Plate("INT", CircleEntities(m_dblPitchDiameter + 2 * m_dblPinDiameter, 0, 0), 0)
            With myPart.SketchExtrudeTooth
                .SketchCI.Entities = ProfileEntities(myDB2)
                .SketchCI.SketchName = "LobeCutSketchINT"
                .SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                .IsCut = True
                .Depth1 = m_dblThickness / 2 : .Depth2 = m_dblThickness / 2
                .intSideSE = 1
                .Name = "LobeCutINT"
            End With
            Return myPart
        End Get
    End Property

    ''' <summary>One pin at its place on the pin circle, patterned round the axis intPins times.</summary>
    Public ReadOnly Property PartCADPins(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            ' The one pin is the seed the circular pattern copies, so it is drawn as the (boss)
            ' tooth extrusion rather than as a base, which CreatePartInCad does not pattern.
            Dim myPart As PartFeaturesALL = Plate("Pins", Nothing, 0)
            myPart.SketchExtrudeTooth = Plate("Pins", CircleEntities(m_dblPinDiameter, m_dblPitchDiameter / 2, 0), 0).SketchExtrudeBase
            myPart.Pattern.Name = "Pattern" & strName & "Pins"
            myPart.Pattern.RepeatIncrement = 2 * Math.PI / intPins
            myPart.Pattern.dblPatternRadius = m_dblPitchDiameter / 2
            myPart.Pattern.PatternType = EntitiesCI.PatternType.Circular
            myPart.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
            myPart.Pattern.TeethToPattern = CShort(intPins)
            Return myPart
        End Get
    End Property
#End Region

#Region "Drawing"
    ''' <summary>
    ''' Draws the set in the graphics window: the pins (or the internal ring) fixed, the disc
    ''' displaced by the eccentric at the mate angle and turned back by angle / N, as the reducer
    ''' runs. Points are scaled by cI / Inch and turned by the east/west and north/south view angles.
    ''' </summary>
    Public Shared Sub DrawCycloidalSet(ByVal objSet As CycloidalSet, ByVal myAP As AssyPosition, ByVal g As Graphics, ByVal myPen As Pen,
                                       ByVal sngEW As Double, ByVal sngNS As Double, ByVal sngAngle As Double, ByVal cI As Double)
        With objSet
            Dim dblScale As Double = cI / .Inch
            Dim x0 As Double = myAP.dblX, y0 As Double = -myAP.dblY
            Dim ex As Double = .dblEccentricRadius * Math.Cos(sngAngle), ey As Double = .dblEccentricRadius * Math.Sin(sngAngle)
            Dim dblTurn As Double = -sngAngle / .intLobes
            Dim fnProject = Function(x As Double, y As Double) As PointF
                                Dim xr As Double = x * Math.Cos(sngEW)
                                Dim zr As Double = -x * Math.Sin(sngEW)
                                Dim yr As Double = y * Math.Cos(sngNS) - zr * Math.Sin(sngNS)
                                Return New PointF(CSng(xr * dblScale), CSng(yr * dblScale))
                            End Function
            Dim fnCurve = Sub(DB() As Double, dx As Double, dy As Double, a As Double)
                              Dim pts(DB.Length \ 2 - 1) As PointF
                              For i As Int32 = 0 To pts.Length - 1
                                  Dim x As Double = DB(2 * i) * Math.Cos(a) - DB(2 * i + 1) * Math.Sin(a)
                                  Dim y As Double = DB(2 * i) * Math.Sin(a) + DB(2 * i + 1) * Math.Cos(a)
                                  pts(i) = fnProject(x + dx, y + dy)
                              Next
                              If pts.Length > 2 Then g.DrawPolygon(myPen, pts)
                          End Sub
            fnCurve(.myDB, x0 + ex, y0 + ey, dblTurn)
            If .Type_of_Set = TypeOfSet.Dual_Cycloidal Then
                fnCurve(.myDB2, x0, y0, 0)
            Else
                Dim R As Double = .dblPitchDiameter / 2, rp As Double = .dblPinDiameter / 2
                For k As Int32 = 0 To .intPins - 1
                    Dim a As Double = 2 * Math.PI * k / .intPins
                    Dim circ(2 * 24 + 1) As Double
                    For j As Int32 = 0 To 24
                        circ(2 * j) = R * Math.Cos(a) + rp * Math.Cos(2 * Math.PI * j / 24)
                        circ(2 * j + 1) = R * Math.Sin(a) + rp * Math.Sin(2 * Math.PI * j / 24)
                    Next
                    fnCurve(circ, x0, y0, 0)
                Next
            End If
        End With
    End Sub
#End Region

End Class
