''' <summary>
''' The kinds of restraint, dimension/relation and pattern a sketch entity or feature description
''' can carry. The entities themselves are LineCI, ArcByCSECI, CircleCI, SplineCI, EllipseCI and
''' RectangleCI.
''' </summary>
<Serializable>
Public Class EntitiesCI

    ''' <summary>A restraint put on an entity by itself.</summary>
    Public Enum Restraints
        None = 0
        Fixed = 1
        Horizontal = 2
        Vertical = 3
    End Enum

    ''' <summary>A dimension or relation between an entity and its partner (DimensionPartner).</summary>
    Public Enum DimensionOrient
        None = 0
        Horizontal = 1
        Vertical = 2
        FreeLengthHorizontal = 3
        FreeLengthVertical = 4
        FreeLengthAngle = 5
        TwoLineAngle = 6
        Diameter = 7
        Equal = 8
        Parallel = 9
        Tangent = 10
        Concentric = 11
        Coincident = 12
        Colinear = 13
        Perpendicular = 14
        Middle = 15
        Pierce = 16
    End Enum

    Public Enum PatternType
        None = 0
        Circular = 1
        Linear = 2
    End Enum

End Class

''' <summary>
''' What every sketch entity carries: construction flag and three slots each of restraint and of
''' dimension (type, partner, name and text position). A partner n > 0 is the entity drawn n
''' entities earlier, 0 the sketch origin and -1 the revolve axis. The dimension type is the default
''' property, so obj(i) is its slot i; the other names for it come from older versions of the code.
''' </summary>
<Serializable>
Public MustInherit Class SketchEntityCI
    Private m_Restraint(2) As EntitiesCI.Restraints
    Private m_DimensionType(2) As EntitiesCI.DimensionOrient
    Private m_DimensionPartner(2) As Short
    Private m_DimensionName() As String = {"", "", ""}
    Private m_DimX(2) As Double
    Private m_DimY(2) As Double

    ''' <summary>True for construction geometry (not part of the profile).</summary>
    Public Property Construction As Boolean

    Public Property Restraint(ByVal index As Integer) As EntitiesCI.Restraints
        Get
            Return m_Restraint(index)
        End Get
        Set(value As EntitiesCI.Restraints)
            m_Restraint(index) = value
        End Set
    End Property

    Default Public Property DimensionType(ByVal index As Integer) As EntitiesCI.DimensionOrient
        Get
            Return m_DimensionType(index)
        End Get
        Set(value As EntitiesCI.DimensionOrient)
            m_DimensionType(index) = value
        End Set
    End Property

    Public Property DimensionOrient(ByVal index As Integer) As EntitiesCI.DimensionOrient
        Get
            Return m_DimensionType(index)
        End Get
        Set(value As EntitiesCI.DimensionOrient)
            m_DimensionType(index) = value
        End Set
    End Property

    Public Property DimensionOrientation(ByVal index As Integer) As EntitiesCI.DimensionOrient
        Get
            Return m_DimensionType(index)
        End Get
        Set(value As EntitiesCI.DimensionOrient)
            m_DimensionType(index) = value
        End Set
    End Property

    Public Property DimOrient(ByVal index As Integer) As EntitiesCI.DimensionOrient
        Get
            Return m_DimensionType(index)
        End Get
        Set(value As EntitiesCI.DimensionOrient)
            m_DimensionType(index) = value
        End Set
    End Property

    Public Property DimOrientation(ByVal index As Integer) As EntitiesCI.DimensionOrient
        Get
            Return m_DimensionType(index)
        End Get
        Set(value As EntitiesCI.DimensionOrient)
            m_DimensionType(index) = value
        End Set
    End Property

    Public Property Orientation(ByVal index As Integer) As EntitiesCI.DimensionOrient
        Get
            Return m_DimensionType(index)
        End Get
        Set(value As EntitiesCI.DimensionOrient)
            m_DimensionType(index) = value
        End Set
    End Property

    Public Property Dimension(ByVal index As Integer) As EntitiesCI.DimensionOrient
        Get
            Return m_DimensionType(index)
        End Get
        Set(value As EntitiesCI.DimensionOrient)
            m_DimensionType(index) = value
        End Set
    End Property

    Public Property DimensionPartner(ByVal index As Integer) As Short
        Get
            Return m_DimensionPartner(index)
        End Get
        Set(value As Short)
            m_DimensionPartner(index) = value
        End Set
    End Property

    Public Property DimensionName(ByVal index As Integer) As String
        Get
            Return m_DimensionName(index)
        End Get
        Set(value As String)
            m_DimensionName(index) = value
        End Set
    End Property

    ''' <summary>Text position of dimension slot index, in entity units.</summary>
    Public Property DimX(ByVal index As Integer) As Double
        Get
            Return m_DimX(index)
        End Get
        Set(value As Double)
            m_DimX(index) = value
        End Set
    End Property

    Public Property DimY(ByVal index As Integer) As Double
        Get
            Return m_DimY(index)
        End Get
        Set(value As Double)
            m_DimY(index) = value
        End Set
    End Property
End Class

''' <summary>A line from (Xs, Ys, Zs) to (Xe, Ye, Ze).</summary>
<Serializable>
Public Class LineCI
    Inherits SketchEntityCI
    Public Property Xs As Double
    Public Property Ys As Double
    Public Property Zs As Double
    Public Property Xe As Double
    Public Property Ye As Double
    Public Property Ze As Double
End Class

''' <summary>An arc by centre, start and end; Direction 1 runs counter-clockwise from start to end, -1 clockwise.</summary>
<Serializable>
Public Class ArcByCSECI
    Inherits SketchEntityCI
    Public Property Xc As Double
    Public Property Yc As Double
    Public Property Zc As Double
    Public Property Xs As Double
    Public Property Ys As Double
    Public Property Zs As Double
    Public Property Xe As Double
    Public Property Ye As Double
    Public Property Ze As Double
    Public Property Direction As Short = 1
End Class

''' <summary>A circle by centre and diameter.</summary>
<Serializable>
Public Class CircleCI
    Inherits SketchEntityCI
    Public Property Xc As Double
    Public Property Yc As Double
    Public Property Zc As Double
    Public Property Diameter As Double
End Class

''' <summary>
''' A spline through the points in DB: x, y pairs when Is2d, else x, y, z triples. Points closer than
''' dblSimplify to the last kept one are left out when it is drawn.
''' </summary>
<Serializable>
Public Class SplineCI
    Inherits SketchEntityCI
    Public Property DB As Double()
    Public Property Is2d As Boolean = True
    Public Property dblSimplify As Double
    Public Property intSplineNumber As Short
End Class

''' <summary>An ellipse on the sketch origin with semi-axis dblA along x and dblB along y.</summary>
<Serializable>
Public Class EllipseCI
    Inherits SketchEntityCI
    Public Property dblA As Double
    Public Property dblB As Double
End Class

''' <summary>A rectangle entity; the sketch drawing passes over it.</summary>
<Serializable>
Public Class RectangleCI
    Inherits SketchEntityCI
End Class

''' <summary>The reference planes a sketch or feature is put on (the same values as PartFeaturesALL.PlanesCI).</summary>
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

''' <summary>A sketch: its entities, its name and the plane it is drawn on.</summary>
Public Class SketchCI
    Public Property Entities As Collection
    Public Property SketchName As String = ""
    Public Property Plane As PartFeaturesALL.PlanesCI = PartFeaturesALL.PlanesCI.Front
    ''' <summary>For loft sections on a worm-axis plane: the plane's angle in degrees.</summary>
    Public Property dblPlaneAngle As Double
End Class

''' <summary>A helical rack tooth: the tooth sketch on a plane at the helix angle, extruded over the helix depth.</summary>
Public Class HelicalRackCI
    Public Property SketchCI As New SketchCI
    Public Property Axis As String = ""
    Public Property Clockwise As Boolean
    Public Property CutName As String = ""
    Public Property FlipPlaneDirection As Boolean
    Public Property HelixPlaneName As String = ""
    Public Property IsCut As Boolean
    Public Property PlaneAtAngle As PartFeaturesALL.PlanesCI
    Public Property PlaneAtAngleFrom As PartFeaturesALL.PlanesCI
    Public Property Reversed As Boolean
    Public Property dblHelixAngle As Double
    Public Property dblHelixDepth As Double
    Public Property intTeeth As Integer

    ''' <summary>The tooth sketch's name.</summary>
    Public ReadOnly Property SketchName As String
        Get
            Return SketchCI.SketchName
        End Get
    End Property
End Class

''' <summary>
''' The guide curves of a double enveloping worm wheel tooth: a path and four curves, each a
''' collection of x, y, z points (Double(2)).
''' </summary>
Public Class GuideCurveSetCI
    Public Property Name As String = ""
    Public Property Path As Collection
    Public Property GuideCurve1 As Collection
    Public Property GuideCurve2 As Collection
    Public Property GuideCurve3 As Collection
    Public Property GuideCurve4 As Collection
End Class
