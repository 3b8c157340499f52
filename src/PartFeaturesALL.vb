''' <summary>
''' Describes a component's CAD part as a set of features: base extrude or revolve, tooth extrude,
''' helical, loft and sweep tooth cuts, hubs, bore, keyway and bushing, the tooth pattern and the
''' mirror. CadRoutines.CreatePartInCad builds the part from it; DXF export reads its sketches.
''' Lengths are in the component's units (Units is its Inch factor).
''' </summary>
Public Class PartFeaturesALL

    ''' <summary>The planes a sketch or feature is put on.</summary>
    Public Enum PlanesCI
        Front = 0
        Top = 1
        Right = 2
        Origin = 3
        ActiveSketch = 4
        HelicalPlane = 5
        HelicalRackPlane = 6
        WormGearToothByWormAxis = 7
        WormHelixPlane = 8
    End Enum

    ''' <summary>Side1 cuts inside the profile; Side2 flips the side to cut (internal teeth).</summary>
    Public Enum enmSide
        Side1 = 1
        Side2 = 2
    End Enum

    ''' <summary>How a worm wheel's teeth are cut: by a loft of tooth sections or by the worm as a cavity.</summary>
    Public Enum WormWheelCutType
        Loft = 0
        Cavity = 1
    End Enum

    ''' <summary>A sketch extruded (or cut) Depth1 one way and Depth2 the other, from a plane offset by Offset.</summary>
    Public Class ExtrudeCI
        Public Property Name As String = ""
        Public Property SketchCI As New SketchCI
        Public Property IsCut As Boolean
        Public Property Depth1 As Double
        Public Property Depth2 As Double
        Public Property intSideSE As enmSide = enmSide.Side1
        Public Property Offset As Double
    End Class

    ''' <summary>A sketch revolved (or cut) by Degrees about Axis; Depth serves a joined part that is extruded instead.</summary>
    Public Class RevolveCI
        Public Property Name As String = ""
        Public Property SketchCI As New SketchCI
        Public Property Axis As LineCI
        Public Property Degrees As Double
        Public Property IsCut As Boolean
        Public Property Depth As Double
    End Class

    ''' <summary>The tooth pattern: TeethToPattern instances RepeatIncrement apart (radians, or lengths for a linear pattern).</summary>
    Public Class PatternCI
        Public Property Name As String = ""
        Public Property PatternType As EntitiesCI.PatternType = EntitiesCI.PatternType.None
        Public Property Plane As PlanesCI = PlanesCI.Front
        Public Property RepeatIncrement As Double
        Public Property dblPatternRadius As Double
        Public Property TeethToPattern As Integer
        ''' <summary>When above 0, only this many teeth are patterned (a gauge sector).</summary>
        Public Property TeethToPatternGoNoGoSector As Integer
        ''' <summary>Pattern the geometry only (no rebuild of each instance's end conditions).</summary>
        Public Property blnGeoPattern As Boolean
    End Class

    ''' <summary>A helix (thread or helical tooth path) and the tooth sketch cut along it.</summary>
    Public Class HelixCI
        Public Property HelixName As String = ""
        Public Property CutName As String = ""
        Public Property SketchName As String = ""
        Public Property SketchCI As New SketchCI
        Public Property StartPlane As PlanesCI = PlanesCI.Front
        Public Property HelixPlane As PlanesCI = PlanesCI.HelicalPlane
        Public Property HelixPlaneName As String = ""
        Public Property ToothStartPlane As Short
        Public Property ToothPlaneName As String = ""
        Public Property dblHelixDiameter As Double
        Public Property dblHelixDepth As Double
        Public Property dblPlaneOffset As Double
        Public Property dblWormLead As Double
        Public Property dblYc As Double
        Public Property intWormThreads As Short = 1
        Public Property IsCut As Boolean = True
        Public Property Reversed As Boolean
        Public Property Clockwise As Boolean
        Public Property FlipPlaneDirection As Boolean
    End Class

    ''' <summary>
    ''' A loft through intSketches section sketches, each on a plane offset dblPlaneOffset(i) from
    ''' Offsetplane (or on a plane through the worm axis at the sketch's angle). obj(i) is offset i.
    ''' </summary>
    Public Class LoftCI
        Private m_Sketch() As SketchCI = {}
        Private m_Offset() As Double = {}
        Private m_Direction() As Boolean = {}
        Public Property Name As String = ""
        Public Property IsCut As Boolean
        Public Property intSketches As Short
        Public Property Offsetplane As PlanesCI = PlanesCI.Front
        Public Property dblWormAxisDist As Double

        Private Shared Sub Fit(Of T)(ByRef a As T(), ByVal index As Integer)
            If index >= a.Length Then ReDim Preserve a(index)
        End Sub

        Public Property Sketch(ByVal index As Integer) As SketchCI
            Get
                If index >= m_Sketch.Length Then Return Nothing
                Return m_Sketch(index)
            End Get
            Set(value As SketchCI)
                Fit(m_Sketch, index) : m_Sketch(index) = value
            End Set
        End Property

        Public Property dblPlaneOffset(ByVal index As Integer) As Double
            Get
                If index >= m_Offset.Length Then Return 0
                Return m_Offset(index)
            End Get
            Set(value As Double)
                Fit(m_Offset, index) : m_Offset(index) = value
            End Set
        End Property

        Public Property Offset(ByVal index As Integer) As Double
            Get
                Return dblPlaneOffset(index)
            End Get
            Set(value As Double)
                dblPlaneOffset(index) = value
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Double
            Get
                Return dblPlaneOffset(index)
            End Get
        End Property

        ''' <summary>True flips the offset plane to the other side.</summary>
        Public Property blnPlaneDirection(ByVal index As Integer) As Boolean
            Get
                If index >= m_Direction.Length Then Return False
                Return m_Direction(index)
            End Get
            Set(value As Boolean)
                Fit(m_Direction, index) : m_Direction(index) = value
            End Set
        End Property
    End Class

    ''' <summary>The bevel tooth cut: a cut through the tooth section sketches SketchesCI(0 .. intSketches - 1).</summary>
    Public Class SweepCI
        Private m_Sketches() As SketchCI = {}
        Public Property Name As String = ""
        Public Property intSketches As Short

        Public Property SketchesCI(ByVal index As Integer) As SketchCI
            Get
                If index >= m_Sketches.Length Then Return Nothing
                Return m_Sketches(index)
            End Get
            Set(value As SketchCI)
                If index >= m_Sketches.Length Then ReDim Preserve m_Sketches(index)
                m_Sketches(index) = value
            End Set
        End Property
    End Class

    ''' <summary>Mirrors of the tooth cut about Plane1 and then about Plane2 (when blnDoublePattern).</summary>
    Public Class MirrorDoubleCI
        Public Property blnCreate As Boolean
        Public Property blnDoublePattern As Boolean
        Public Property Plane1 As PlanesCI = PlanesCI.Top
        Public Property Plane2 As PlanesCI = PlanesCI.Right
    End Class

    Public Property PartName As String = ""
    ''' <summary>The component's Inch factor (1 for inch parts, 25.4 for millimetre parts).</summary>
    Public Property Units As Double = 1
    Public Property SketchExtrudeBase As New ExtrudeCI
    Public Property SketchRevolveBase As New RevolveCI
    Public Property SketchExtrudeTooth As New ExtrudeCI
    Public Property AuxiliarySketch As New ExtrudeCI
    Public Property Keyway As New ExtrudeCI
    Public Property HubRevolve1 As New RevolveCI
    Public Property HubRevolve2 As New RevolveCI
    Public Property TaperBoreRevolve As New RevolveCI
    Public Property BushingRevolve As New RevolveCI
    Public Property Pattern As New PatternCI
    Public Property HelicalRackTooth As New HelicalRackCI
    Public Property HelicalGearTooth As New HelixCI
    Public Property WormHelix As New HelixCI
    Public Property WormGearHelix As New HelixCI
    Public Property SketchLoftTooth As New LoftCI
    Public Property Sweep As New SweepCI
    Public Property MirrorDouble As New MirrorDoubleCI
    Public Property GuideCurveSet As New GuideCurveSetCI
    Public Property WormWheelCutMethod As WormWheelCutType = WormWheelCutType.Loft
    ''' <summary>The positions of parts joined to this one (made in the same part file, one configuration each).</summary>
    Public Property colJoinedObjects As Collection
    ''' <summary>A component cut as the bore (an internal spline), or Nothing.</summary>
    Public Property objBore As Object

End Class
