' Turns the spline's dimensions into a PartFeaturesALL description for a CAD layer to build. That
' description holds a 360-degree base revolve, a tooth sketch extruded on the front plane, a
' circular pattern of that tooth and an auxiliary sketch. PartCAD is the entry point: for
' NotCreatingGoNoGo it cuts tooth spaces out of a revolved blank; otherwise it hands off to
' PartCADGoNoGo, which sizes a ring gage from diameter-banded tables and extrudes the tooth as a
' boss. Each sketch property builds a new Collection on every read, adding an entity and fetching
' it back through Item(Count) to set coordinates, restraints and named dimensions. Because of
' that, each read reflects the base-class dimensions as they stand at that moment.
#Region " Imports "

Imports System.ComponentModel

#End Region

Partial Public Class SplineExternal
    Inherits SplineInherit

#Region " Enumerations "
    ''' <summary>
    ''' Members take implicit values from 0 upward in declaration order, so No_Class is the highest
    ''' value.
    ''' </summary>
    Public Enum enmTolerance_Position
        a
        b
        c
        d
        e
        f
        g
        h
        i
        k
        m
        n
        p
        r
        s
        t
        u
        v
        No_Class
    End Enum

    ''' <summary>
    ''' Chooses what PartCAD builds: 0 builds the spline part, and every other value goes to
    ''' PartCADGoNoGo. In both width tables below, the Go_Composite_Ring_Gage width is never smaller
    ''' than the width given to the other values, and only NotGo_Sector_Ring_Gage gets the sector
    ''' relief names.
    ''' </summary>
    Public Enum CADCreatingGoNoGo
        NotCreatingGoNoGo = 0
        Go_Composite_Ring_Gage = 1
        NotGo_Composite_Ring_Gage = 2
        NotGo_Sector_Ring_Gage = 3
    End Enum
#End Region

    ''' <summary>
    ''' Excluded from serialization; colRevolveEntities empties it, when it is set, before building
    ''' its new lines.
    ''' </summary>
    <NonSerialized()> _
    Private m_colRevolveEntities As Microsoft.VisualBasic.Collection

#Region " CAD Spline Creation "
    ' External Spline Dimensions and Tolerances

    Public Enum enumTolerance_ClassJIS
        ''' <summary>
        ''' Class values equal the class digit, but No_Class is 1 here and 0 in enumTolerance_Class,
        ''' so the two enums differ for that member.
        ''' </summary>
        No_Class = 1
        Class_4 = 4
        Class_5 = 5
        Class_6 = 6
        Class_7 = 7
    End Enum

    ''Checked Version:	3.0H
    ''Date creation:	05/18/2009
    ''Date of Last Review:	05/15/2009
    Public Enum enmSplineFitClassJIS
        ''' <summary>
        ''' Same names and values, 7 down to 4, as enmSplineFitClass, without the n_a member.
        ''' </summary>
        H_h = 7
        H_f = 6
        H_e = 5
        H_d = 4
    End Enum

    ''Checked Version:	3.0H
    ''Date creation:	05/13/2009
    ''Date of Last Review:	05/15/2009
    ''Tolerance Class Number
    Public Enum enumTolerance_Class
        No_Class = 0 'allowed for Major diameter H11 Only
        Class_4 = 4
        Class_5 = 5
        Class_6 = 6
        Class_7 = 7
    End Enum

    ''Checked Version:	3.0H
    ''Date creation:	05/13/2009
    ''Date of Last Review:	05/15/2009
    ''Tolerance Fit Class
    Public Enum enmSplineFitClass
        ''' <summary>
        ''' Fit values run from 7 for H_h down to 4 for H_d; n_a = 1000 lies outside that range.
        ''' </summary>
        H_h = 7
        H_f = 6
        H_e = 5  'Standard Class
        H_d = 4
        n_a = 1000
    End Enum

    ''Checked Version:	3.0H
    ''Date creation:	05/25/2009
    ''Date of Last Review:	05/25/2009
    Public Enum ManufacturingMethod
        ''' <summary>
        ''' Explicit values 0 to 3 in declaration order.
        ''' </summary>
        Broaching = 0
        Hobbing = 1
        Shaping = 2
        Cold_Rolling = 3
    End Enum

#End Region

#Region " Modify Geometry Based on Tolerance "

#End Region

#Region "Assembly/Connecting"

#Region "Modifying Geometry"

#End Region

#End Region

#Region "CAD Gages"

#Region " GoNoGo Gages Part File Dimensions "
    ''' <summary>Set the basic gage dimensions for Go Composite Ring Gage and Notgo Composite Ring Gage</summary>
    Public Overloads Sub GetGageDimensionsEXT_CS8_61(ByRef A As Double, ByRef B As Double, ByRef D As Double, _
                                                    ByRef R As Double, ByRef W As Double)

        ' The value being banded is dblMajorDiameterMax itself, and every limit and result is
        ' scaled by Inch. For example, 1.2 × Inch fails the 0.375, 0.5 and 1 limits and lands in
        ' the 1.5 band. That band gives A = 3, B = 0.1875, D = 0.625 and R = 0.0625, all × Inch,
        ' with W = 0.625 × Inch for a Go gage and 0.5 × Inch otherwise.
        Dim radius As Double = dblMajorDiameterMax

        ' Bands are tested in ascending order with <=, so a value exactly on a limit takes the
        ' lower band. Zero or negative values fall here, and anything above 7 × Inch reaches the
        ' final Else.
        If radius <= 0.375 * Inch Then '9.52500000000001mm
            A = 1.5 * Inch
            B = 0.09375 * Inch
            D = 0 * Inch
            R = 0.03125 * Inch
            ' In this band and the next, Go and other gages get the same width; from the 1-inch
            ' band on, the Go width is larger.
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 0.25 * Inch
            Else
                W = 0.25 * Inch
            End If
        ElseIf radius <= 0.5 * Inch Then 'Inch '12.7mm
            A = 1.5 * Inch
            B = 0.125 * Inch
            D = 0.1875 * Inch
            R = 0.03125 * Inch
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 0.375 * Inch
            Else
                W = 0.375 * Inch
            End If
        ElseIf radius <= Inch Then '25.4mm
            ' From this band on, D is nonzero and grows with each band, while B and R step up only
            ' at the 1.5 and 3-inch limits.
            A = 2.25 * Inch
            B = 0.125 * Inch
            D = 0.1875 * Inch
            R = 0.03125 * Inch
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 0.5 * Inch
            Else
                W = 0.375 * Inch
            End If
        ElseIf radius <= 1.5 * Inch Then
            A = 3 * Inch
            B = 0.1875 * Inch
            D = 0.625 * Inch
            R = 0.0625 * Inch
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 0.625 * Inch
            Else
                W = 0.5 * Inch
            End If
        ElseIf radius <= 2.25 * Inch Then
            A = 4 * Inch
            B = 0.1875 * Inch
            D = 1 * Inch
            R = 0.0625 * Inch
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 0.625 * Inch
            Else
                W = 0.5 * Inch
            End If
        ElseIf radius <= Inch * 3 Then
            A = 6 * Inch
            B = 0.25 * Inch
            D = 1.625 * Inch
            R = 0.0625 * Inch
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 0.75 * Inch
            Else
                W = 0.625 * Inch
            End If
        ElseIf radius <= Inch * 4 Then
            A = 6 * Inch
            B = 0.25 * Inch
            D = 2.375 * Inch
            R = 0.0625 * Inch
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 0.75 * Inch
            Else
                W = 0.625 * Inch
            End If
        ElseIf radius <= Inch * 5 Then
            A = 7 * Inch
            B = 0.25 * Inch
            D = 3.375 * Inch
            R = 0.0625 * Inch
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 1 * Inch
            Else
                W = 0.75 * Inch
            End If
        ElseIf radius <= 6 * Inch Then
            A = 8 * Inch
            B = 0.25 * Inch
            D = 4.375 * Inch
            R = 0.0625 * Inch
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 1 * Inch
            Else
                W = 0.75 * Inch
            End If
        ElseIf radius <= 7 * Inch Then
            A = 9.5 * Inch
            B = 0.25 * Inch
            D = 5.375 * Inch
            R = 0.0625 * Inch
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 1.125 * Inch
            Else
                W = 0.875 * Inch
            End If
        Else
            ' The top band is open-ended, so every diameter above 7 × Inch gets A = 10.5 × Inch
            ' and the same widths as the 7-inch band.
            A = 10.5 * Inch
            B = 0.25 * Inch
            D = 6.375 * Inch
            R = 0.0625 * Inch
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 1.125 * Inch
            Else
                W = 0.875 * Inch
            End If
        End If
    End Sub

    ''' <summary>
    ''' Metric width-only table. PartCADGoNoGo calls it for the ANSI module standard after the inch
    ''' table, so it replaces only W, while A, B, D and R keep their inch-table values. Limits and
    ''' results are plain numbers with no Inch factor.
    ''' </summary>
    Public Overloads Sub GetGageDimensionsEXT_ANSI_B92_2_mm(ByRef W As Double)
        ' The value banded is dblPitchDiameter. Example: 45 fails every limit up to 40 and stops
        ' at <= 50, giving W = 32 for a Go gage or 20 otherwise.
        Dim radius As Double = dblPitchDiameter
        ' Same ascending <= banding as the inch table: a value on a limit takes the lower band,
        ' and anything over 140 gets 50 or 30.
        If radius <= 2.5 Then
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 6
            Else
                W = 4
            End If
        ElseIf radius <= 5 Then
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 10
            Else
                W = 5
            End If
        ElseIf radius <= 10 Then
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 12
            Else
                W = 8
            End If
        ElseIf radius <= 15 Then
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 14
            Else
                W = 10
            End If
        ElseIf radius <= 20 Then
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 16
            Else
                W = 12
            End If
        ElseIf radius <= 25 Then
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 18
            Else
                W = 14
            End If
        ElseIf radius <= 32 Then
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 20
            Else
                W = 16
            End If
        ElseIf radius <= 40 Then
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 24
            Else
                W = 18
            End If
        ElseIf radius <= 50 Then
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 32
            Else
                W = 20
            End If
        ElseIf radius <= 60 Then
            ' Neighbouring bands here repeat the same pair of widths.
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 32
            Else
                W = 20
            End If
        ElseIf radius <= 70 Then
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 32
            Else
                W = 24
            End If
        ElseIf radius <= 80 Then
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 32
            Else
                W = 24
            End If
        ElseIf radius <= 90 Then
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 32
            Else
                W = 24
            End If
        ElseIf radius <= 100 Then
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 32
            Else
                W = 24
            End If
        ElseIf radius <= 110 Then
            ' Only the Go width steps up between 100 and 140; the other width stays 24 from 70
            ' through 140.
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 40
            Else
                W = 24
            End If
        ElseIf radius <= 120 Then
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 40
            Else
                W = 24
            End If
        ElseIf radius <= 140 Then
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 45
            Else
                W = 24
            End If
        Else
            If Spline_Gages_EXT = CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                W = 50
            Else
                W = 30
            End If
        End If
    End Sub
#End Region

#Region " GoNoGo Gages CAD Layers Tables-Seiler (Do not include depth dimension numbers)"

#Region "Base Revolve"

#End Region

#End Region


#Region " Tooth Faces Sketch"

#Region " Profile Of Tooth and Relief "

    ''' <summary>
    ''' Hidden from property-grid designers. Every read builds a new closed tooth-space profile from
    ''' the current dimensions. PartCAD extrudes it as a cut and PartCADGoNoGo extrudes it as a
    ''' boss.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property colToothEntities() As Microsoft.VisualBasic.Collection
        Get
            Dim myLine As New LineCI
            Dim myArc As New ArcByCSECI
            ' The default outer radius is half the major diameter plus 0.02 × Inch. The SAE branch
            ' replaces it with a value based on the nominal SAE diameter, and the involute branch
            ' does not read it.
            Dim dblOuterRadius As Double = dblMajorDiameter / 2 + 0.02 * Inch
            Dim myCollection As New Microsoft.VisualBasic.Collection
            Dim mySpline As SplineCI

            ' SAE gets a straight-sided profile of four entities; every other standard gets the
            ' involute spline plus one closing arc.
            If Standard = SplineInherit.InternationalStandard.SAE Then
                Dim dblHalfThickness As Double = dblMaxActualToothThickness / 2
                Dim dblMinorRadius As Double = dblMinorDiameter / 2
                dblOuterRadius = dblDiameterNominalSAE / 2 + 0.02 * Inch
                ' This is the X where the line y = half thickness meets the minor circle. For
                ' example, minor radius 0.5 and half thickness 0.3 give sqrt(0.25 − 0.09) = 0.4. A
                ' half thickness larger than the minor radius makes the root negative, and
                ' Math.Sqrt then returns NaN.
                Dim dblMinorX As Double = Math.Sqrt(dblMinorRadius ^ 2 - dblHalfThickness ^ 2)
                Dim dblX1, dblX2, dblY1, dblY2 As Double
                ' π/N·2 divided by π/180 is 360/N degrees, one tooth pitch; 6 teeth give 60. The
                ' value is narrowed to Single for RotatePointSNG.
                Dim sngToothAngle As Single = CSng(Math.PI / intNumberOfTeeth * 2 / (Math.PI / 180))

                ' Both points start on y = half thickness, one on the minor circle and one at the
                ' outer radius, and are passed to RotatePointSNG with the tooth angle. The
                ' results, with Y negated, become the far ends of the first side.
                dblX1 = dblMinorX
                dblY1 = dblHalfThickness
                DrawRoutines.RotatePointSNG(dblX1, dblY1, 0, 0, sngToothAngle)
                dblX2 = dblOuterRadius
                dblY2 = dblHalfThickness
                DrawRoutines.RotatePointSNG(dblX2, dblY2, 0, 0, sngToothAngle)

                'Minor diameter arc
                myCollection.Add(New ArcByCSECI)
                ' Collection is 1-based, so Item(Count) is the entity just added; every block
                ' below uses this add-then-fetch step.
                myArc = myCollection.Item(myCollection.Count)
                ' Entities chain end to start: minor arc, first side, clearance arc, second side.
                ' The second side ends at (dblMinorX, half thickness), this arc's start, which
                ' closes the loop.
                myArc.Xs = dblMinorX
                myArc.Ys = dblHalfThickness
                myArc.Xe = dblX1
                myArc.Ye = -dblY1
                myArc.Xc = 0
                myArc.Yc = 0
                ' Direction is 1 on this minor arc and −1 on the clearance arc, because the loop
                ' crosses the two concentric arcs in opposite senses.
                myArc.Direction = 1
                myArc.Orientation(0) = EntitiesCI.DimensionOrient.Diameter
                myArc.DimX(0) = dblMinorX * 0.5
                myArc.DimY(0) = dblMinorX * 0.5
                myArc.DimensionName(0) = "MinorDiameter"
                myArc.Orientation(1) = EntitiesCI.DimensionOrient.Concentric
                myArc.DimensionPartner(1) = 0

                'First tooth side
                myCollection.Add(New LineCI)
                myLine = myCollection.Item(myCollection.Count)
                myLine.Xs = dblX1
                myLine.Ys = -dblY1
                myLine.Xe = dblX2
                myLine.Ye = -dblY2
                myLine.Orientation(0) = EntitiesCI.DimensionOrient.FreeLengthAngle
                myLine.DimensionPartner(0) = 0
                myLine.DimX(0) = dblMinorX * 1.1
                myLine.DimY(0) = -dblHalfThickness * 3
                myLine.DimensionName(0) = "Width1"

                'Clearance arc
                myCollection.Add(New ArcByCSECI)
                myArc = myCollection.Item(myCollection.Count)
                myArc.Xs = dblX2
                myArc.Ys = -dblY2
                myArc.Xe = dblOuterRadius
                myArc.Ye = dblHalfThickness
                myArc.Xc = 0
                myArc.Yc = 0
                ' This arc runs from the first side's outer end back up to (outer radius, half
                ' thickness), where the second side begins.
                myArc.Direction = -1
                myArc.Orientation(0) = EntitiesCI.DimensionOrient.Diameter
                myArc.DimX(0) = dblMinorX * 0.5
                myArc.DimY(0) = dblMinorX * 0.5
                myArc.DimensionName(0) = "Clearance"
                myArc.Orientation(1) = EntitiesCI.DimensionOrient.Concentric
                myArc.DimensionPartner(1) = 0

                'Second tooth side
                myCollection.Add(New LineCI)
                myLine = myCollection.Item(myCollection.Count)
                myLine.Xs = dblOuterRadius
                myLine.Ys = dblHalfThickness
                myLine.Xe = dblMinorX
                myLine.Ye = dblHalfThickness
                ' The Horizontal restraint keeps the second side on y = half thickness; ToothAngle
                ' names an angle dimension taken against partner 2.
                myLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                myLine.Orientation(0) = EntitiesCI.DimensionOrient.Vertical
                myLine.DimensionPartner(0) = 0
                myLine.DimX(0) = dblMinorX * 1.1
                myLine.DimY(0) = dblHalfThickness * 3
                myLine.DimensionName(0) = "Width2"
                myLine.Orientation(1) = EntitiesCI.DimensionOrient.TwoLineAngle
                myLine.DimensionPartner(1) = 2
                myLine.DimensionName(1) = "ToothAngle"
            Else
                'Involute profile
                myCollection.Add(New SplineCI)
                ' The involute points come from myDB. With Constrain_Involute_Sketch set, the
                ' spline gets a Fixed restraint instead of none.
                mySpline = myCollection.Item(myCollection.Count)
                mySpline.DB = myDB
                mySpline.Construction = False
                mySpline.Is2d = True
                If Default1.objOptions.Constrain_Involute_Sketch Then
                    mySpline.Restraint(0) = EntitiesCI.Restraints.Fixed
                Else
                    mySpline.Restraint(0) = EntitiesCI.Restraints.None
                End If

                'Closing arc
                myCollection.Add(New ArcByCSECI)
                myArc = myCollection.Item(myCollection.Count)
                ' The closing arc runs about the origin from (myDB(0), −myDB(1)) to (myDB(0),
                ' myDB(1)), joining two points mirrored across the X axis.
                myArc.Xs = myDB(0)
                myArc.Ys = -myDB(1)
                myArc.Xe = myDB(0)
                myArc.Ye = myDB(1)
                myArc.Xc = 0
                myArc.Yc = 0
                myArc.Direction = -1
                myArc.Orientation(0) = EntitiesCI.DimensionOrient.Concentric
                myArc.DimensionPartner(0) = 0
            End If

            ' A new collection on each read: four entities for SAE, two for the other standards.
            Return myCollection
        End Get
    End Property

#Region "ANSI Version"


#End Region

#Region "Auxiliary Sketch Tooth"

    ''' <summary>
    ''' Returns Nothing for SAE, so PartCAD and PartCADGoNoGo give the auxiliary sketch no entities
    ''' for that standard. Other standards get a new pair of concentric construction circles, at the
    ''' pitch and form diameters, on each read.
    ''' </summary>
    <Browsable(False)> _
    Public Property colAuxiliarySketch() As Microsoft.VisualBasic.Collection
        Get
            If Standard = SplineInherit.InternationalStandard.SAE Then
                colAuxiliarySketch = Nothing
            Else
                Dim myCollection As New Microsoft.VisualBasic.Collection
                Dim myCircle As New CircleCI

                'Pitch diameter circle
                myCollection.Add(New CircleCI)
                myCircle = myCollection.Item(myCollection.Count)
                myCircle.Xc = 0
                myCircle.Yc = 0
                myCircle.Zc = 0
                myCircle.Diameter = dblPitchDiameter
                myCircle.DimensionName(0) = "PitchDiameter"
                myCircle.Orientation(0) = EntitiesCI.DimensionOrient.Diameter
                myCircle.DimX(0) = dblPitchDiameter
                myCircle.DimY(0) = dblPitchDiameter
                ' Marked as construction, so the circle serves as reference for dimensions rather
                ' than as profile geometry.
                myCircle.Construction = True
                myCircle.Orientation(1) = EntitiesCI.DimensionOrient.Concentric
                myCircle.DimensionPartner(1) = 0

                'Form diameter circle
                myCollection.Add(New CircleCI)
                myCircle = myCollection.Item(myCollection.Count)
                myCircle.Xc = 0
                myCircle.Yc = 0
                myCircle.Zc = 0
                myCircle.Diameter = dblFormDiameter
                myCircle.DimensionName(0) = "FormDiameter"
                myCircle.Orientation(0) = EntitiesCI.DimensionOrient.Diameter
                ' The form-diameter label is placed at (pitch, pitch/2), apart from the pitch
                ' label at (pitch, pitch).
                myCircle.DimX(0) = dblPitchDiameter
                myCircle.DimY(0) = dblPitchDiameter * 0.5
                myCircle.Construction = True
                myCircle.Orientation(1) = EntitiesCI.DimensionOrient.Concentric
                myCircle.DimensionPartner(1) = 0

                colAuxiliarySketch = myCollection
            End If
        End Get
        Set(ByVal value As Microsoft.VisualBasic.Collection)
            ' Writes the backing field only; the getter above builds its result without it.
            m_colAuxiliarySketch = value
        End Set
    End Property

#End Region

#End Region

#End Region

#End Region

#Region "XtRevolve, XtExtrude, XtCut, and XtPattern Methods"

    ''' <summary>
    ''' Closed rectangle for a revolve cut: X runs from −faceWidth/2 to +faceWidth/2 and Y from the
    ''' axis to half the form diameter. For example, face width 1 and form diameter 0.8 give corners
    ''' (−0.5, 0) and (0.5, 0.4). The first line lies on the axis with Horizontal and Fixed
    ''' restraints, and every read returns a new set of four lines.
    ''' </summary>
    <Browsable(False)> _
Public ReadOnly Property colTIFCutRevolveEntities() As Microsoft.VisualBasic.Collection
        Get
            Dim myLine As New LineCI
            Dim myCollection As New Microsoft.VisualBasic.Collection
            Dim aLine As LineCI
            ' Despite its name, this holds half of dblFormDiameter, the rectangle's height above
            ' the axis.
            Dim CutMajorDiameter As Double = dblFormDiameter / 2
            Dim EndFaceBore As Double = dblFaceWidth / 2
            Dim StartFaceBore As Double = -dblFaceWidth / 2

            ' The axis line, listed first; the other three lines continue from its end so the loop
            ' closes back at its start.
            myCollection.Add(New LineCI)
            aLine = myCollection.Item(myCollection.Count)
            aLine.Xs = StartFaceBore
            aLine.Ys = 0
            aLine.Xe = EndFaceBore
            aLine.Ye = 0
            aLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
            aLine.Restraint(1) = EntitiesCI.Restraints.Fixed

            'Line along end face of bore
            myCollection.Add(New LineCI)
            aLine = myCollection.Item(myCollection.Count)
            aLine.Xs = EndFaceBore
            aLine.Ys = 0
            aLine.Xe = EndFaceBore
            aLine.Ye = CutMajorDiameter
            aLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            aLine.Orientation(0) = EntitiesCI.DimensionOrient.Horizontal
            aLine.DimensionPartner(0) = 0
            aLine.DimensionName(0) = "BoreSide1"
            aLine.DimX(0) = aLine.Xe * 0.5
            aLine.DimY(0) = aLine.Ye * 0.5

            aLine.Orientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
            aLine.DimensionName(1) = "BoreHeight"
            ' BoreHeight is a free vertical length, with its label at twice the line's X so it
            ' sits beyond that side.
            aLine.DimX(1) = aLine.Xe * 2.0#
            aLine.DimY(1) = aLine.Ye * 0.5

            'Line along outer diameter of bore
            myCollection.Add(New LineCI)
            aLine = myCollection.Item(myCollection.Count)
            aLine.Xs = EndFaceBore
            aLine.Ys = CutMajorDiameter
            aLine.Xe = StartFaceBore
            aLine.Ye = CutMajorDiameter
            aLine.Restraint(0) = EntitiesCI.Restraints.Horizontal

            'Line along start face of bore
            myCollection.Add(New LineCI)
            aLine = myCollection.Item(myCollection.Count)
            aLine.Xs = StartFaceBore
            aLine.Ys = CutMajorDiameter
            aLine.Xe = StartFaceBore
            aLine.Ye = 0
            aLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            aLine.Orientation(0) = EntitiesCI.DimensionOrient.Horizontal
            aLine.DimensionPartner(0) = 0
            aLine.DimensionName(0) = "BoreSide2"
            ' BoreSide2 is labeled at half its start coordinates, mirroring BoreSide1 on the other
            ' face.
            aLine.DimX(0) = aLine.Xs * 0.5
            aLine.DimY(0) = aLine.Ys * 0.5

            Return myCollection
        End Get
    End Property


#Region " Revolution with Height (Base Revolve-Tooth)"
    ''Number of Step: 1     NOTE:GoNoGo Change
    ''Base Revolve    Axis
    ''                 Top Line
    ''                 Top Outer Horizontal
    ''                 Left Outer Vertical
    ''                 Bottom Line
    <Browsable(False)> _
    Public ReadOnly Property colRevolveEntities() As Microsoft.VisualBasic.Collection
        Get
            ' Builds the blank's half-section for the 360-degree revolve: a rectangle from
            ' −dblMidPlane to +dblMidPlane along the axis and from 0 to half the major diameter.
            ' For example, MidPlane 0.5 and major diameter 2 give corners (−0.5, 0) and (0.5, 1).
            ' The lines run left side up, across the top, right side down, then back along the
            ' axis.
            Dim myLine As LineCI

            Dim lngCount As Short
            Dim dblInch As Double = Inch
            Dim MidPlane As Double = dblMidPlane
            Dim MajorDiameter As Double = dblMajorDiameter / 2
            Dim EndFaceBore As Double = 0

            'Remove the existing base revolve lines
            If Not (m_colRevolveEntities Is Nothing) Then
                For lngCount = 0 To m_colRevolveEntities.Count
                    m_colRevolveEntities.Remove(0)
                Next
            End If

            myLine = New LineCI
            Dim myCollection As New Microsoft.VisualBasic.Collection

            myCollection.Add(New LineCI)
            myLine = myCollection.Item(myCollection.Count)
            myLine.Xs = -MidPlane
            myLine.Ys = EndFaceBore
            myLine.Xe = -MidPlane
            myLine.Ye = MajorDiameter
            myLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            myLine.Orientation(0) = EntitiesCI.DimensionOrient.Horizontal
            myLine.DimensionPartner(0) = 0
            myLine.DimensionName(0) = "Side1"
            myLine.DimX(0) = myLine.Xe * 2
            myLine.DimY(0) = myLine.Ye * 2


            'Outer Diameter Line
            myCollection.Add(New LineCI)
            myLine = myCollection.Item(myCollection.Count)
            myLine.Xs = -MidPlane
            myLine.Ys = MajorDiameter
            myLine.Xe = MidPlane
            myLine.Ye = MajorDiameter
            myLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
            myLine.Orientation(0) = EntitiesCI.DimensionOrient.Vertical
            myLine.DimensionPartner(0) = 0
            myLine.DimensionPartner(0) = 0
            myLine.DimensionName(0) = "OutsideRadius"
            ' The OutsideRadius label sits at twice the start X on the axis line, beyond the left
            ' side.
            myLine.DimX(0) = myLine.Xs * 2
            myLine.DimY(0) = 0

            myCollection.Add(New LineCI)
            myLine = myCollection.Item(myCollection.Count)
            myLine.Xs = MidPlane
            myLine.Ys = MajorDiameter
            myLine.Xe = MidPlane
            myLine.Ye = EndFaceBore
            myLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            myLine.Orientation(0) = EntitiesCI.DimensionOrient.Horizontal
            myLine.DimensionPartner(0) = 0
            myLine.DimensionName(0) = "Side2"
            myLine.DimX(0) = myLine.Xs * 2
            myLine.DimY(0) = myLine.Ys * 2

            'Center Line
            myCollection.Add(New LineCI)
            myLine = myCollection.Item(myCollection.Count)
            myLine.Xs = MidPlane
            myLine.Ys = EndFaceBore
            myLine.Xe = -MidPlane
            myLine.Ye = EndFaceBore
            myLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
            ' Only this axis line is Fixed, which anchors the rectangle that the named dimensions
            ' then size.
            myLine.Restraint(1) = EntitiesCI.Restraints.Fixed

            ' Four lines, in a new collection on every read.
            Return myCollection
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Entry point. For NotCreatingGoNoGo it builds the spline part: revolved blank, tooth-space
    ''' cut, pattern and auxiliary sketch. For any other value it returns PartCADGoNoGo with the
    ''' same arguments.
    ''' </summary>
    Public ReadOnly Property PartCAD(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            If Spline_Gages_EXT = CADCreatingGoNoGo.NotCreatingGoNoGo Then
                Dim sngDegrees As Single = 360
                Dim myPart As New PartFeaturesALL With {.Units = Inch, .PartName = strName}
                Dim myAxis As New LineCI

                'Base revolve
                myPart.SketchRevolveBase.Name = strName.ToString()
                ' Each read of colRevolveEntities and colToothEntities builds its collection again
                ' from the current dimensions.
                myPart.SketchRevolveBase.SketchCI.Entities = colRevolveEntities
                ' A construction line from (0,0) to (1,0) makes the sketch X axis the revolve
                ' axis; the revolve profiles use X along that axis and Y as radius.
                myAxis.Xs = 0
                myAxis.Ys = 0
                myAxis.Xe = 1
                myAxis.Ye = 0
                myAxis.Restraint(0) = EntitiesCI.Restraints.Fixed
                myAxis.Construction = True
                myPart.SketchRevolveBase.Axis = myAxis
                myPart.SketchRevolveBase.Degrees = sngDegrees
                myPart.SketchRevolveBase.IsCut = False
                myPart.SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right

                'Tooth extrude cut
                myPart.SketchExtrudeTooth.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                ' Depth1 and Depth2 are each half of dblFaceWidth, so the two depths add up to the
                ' face width.
                myPart.SketchExtrudeTooth.Depth1 = dblFaceWidth / 2
                myPart.SketchExtrudeTooth.Depth2 = dblFaceWidth / 2
                myPart.SketchExtrudeTooth.IsCut = True
                myPart.SketchExtrudeTooth.intSideSE = 1
                myPart.SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName
                myPart.SketchExtrudeTooth.SketchCI.Entities = colToothEntities
                myPart.SketchExtrudeTooth.SketchCI.SketchName = "SketchTooth" & strName
                myPart.SketchExtrudeTooth.Name = "ToothExtrudeCut" & strName

                'Circular pattern
                myPart.Pattern.Name = "Pattern" & strName
                ' The pattern step is one tooth pitch in radians, 2π/N; 20 teeth give about 0.314.
                myPart.Pattern.RepeatIncrement = 2 * Math.PI / intNumberOfTeeth
                myPart.Pattern.dblPatternRadius = dblPitchDiameter / 2
                myPart.Pattern.PatternType = EntitiesCI.PatternType.Circular
                myPart.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
                ' CShort raises an OverflowException if intTeethToPattern is outside the Short
                ' range.
                myPart.Pattern.TeethToPattern = CShort(intTeethToPattern)

                'Auxiliary sketch
                myPart.AuxiliarySketch.SketchCI.Entities = colAuxiliarySketch
                myPart.AuxiliarySketch.SketchCI.SketchName = "AuxiliarySketch" & strName
                myPart.AuxiliarySketch.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                ' Both depths are zero for the auxiliary sketch.
                myPart.AuxiliarySketch.Depth1 = 0
                myPart.AuxiliarySketch.Depth2 = 0

                PartCAD = myPart
            Else
                PartCAD = PartCADGoNoGo(myAP, blnForDXF)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds a ring gage instead of the spline. Sizes come from GetGageDimensionsEXT_CS8_61, with
    ''' the width replaced by the metric table for the ANSI module standard. The blank comes from
    ''' colRevolveEntitiesGoNoGo and the relief from colEntitiesReliefGoNoGo. The tooth sketch,
    ''' pattern and auxiliary sketch are built the same way PartCAD builds them.
    ''' </summary>
    Public ReadOnly Property PartCADGoNoGo(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            Dim sngDegrees As Single = 360
            Dim myPart As New PartFeaturesALL
            myPart.Units = Inch
            ' The part name is the enum member's name, such as "Go_Composite_Ring_Gage", while
            ' sketch and feature names below still use strName.
            myPart.PartName = Spline_Gages_EXT.ToString()

            Dim dblGageA, dblGageB, dblGageD, dblGageR, dblGageWidth As Double
            ' The inch table must run first, because the metric call that follows overwrites only
            ' the width; in the reverse order, the inch table would undo it.
            GetGageDimensionsEXT_CS8_61(dblGageA, dblGageB, dblGageD, dblGageR, dblGageWidth)
            If Standard = SplineInherit.InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                GetGageDimensionsEXT_ANSI_B92_2_mm(dblGageWidth)
            End If

            Dim myAxis As New LineCI

            'Base revolve
            myPart.SketchRevolveBase.Name = Spline_Gages_EXT.ToString()
            myPart.SketchRevolveBase.SketchCI.Entities = colRevolveEntitiesGoNoGo
            myAxis.Xs = 0
            myAxis.Ys = 0
            myAxis.Xe = 1
            myAxis.Ye = 0
            myAxis.Restraint(0) = EntitiesCI.Restraints.Fixed
            myAxis.Construction = True
            myPart.SketchRevolveBase.Axis = myAxis
            myPart.SketchRevolveBase.Degrees = sngDegrees
            myPart.SketchRevolveBase.IsCut = False
            myPart.SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right

            'Tooth extrude boss
            myPart.SketchExtrudeTooth.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            ' The tooth is extruded as a boss (IsCut False) with depths that add up to the gage
            ' width, so it is built up where PartCAD cuts.
            myPart.SketchExtrudeTooth.Depth1 = dblGageWidth / 2
            myPart.SketchExtrudeTooth.Depth2 = dblGageWidth / 2
            myPart.SketchExtrudeTooth.IsCut = False
            myPart.SketchExtrudeTooth.intSideSE = 1
            myPart.SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName
            myPart.SketchExtrudeTooth.SketchCI.Entities = colToothEntities
            myPart.SketchExtrudeTooth.SketchCI.SketchName = "SketchTooth" & strName
            myPart.SketchExtrudeTooth.Name = "ToothExtrudeBoss" & strName

            'Circular pattern
            myPart.Pattern.Name = "Pattern" & strName
            myPart.Pattern.RepeatIncrement = 2 * Math.PI / intNumberOfTeeth
            myPart.Pattern.dblPatternRadius = dblPitchDiameter / 2
            myPart.Pattern.PatternType = EntitiesCI.PatternType.Circular
            myPart.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
            myPart.Pattern.TeethToPattern = CShort(intTeethToPattern)
            ' The sector count is set to 0 for every gage type, including the sector gage.
            myPart.Pattern.TeethToPatternGoNoGoSector = 0

            'Auxiliary sketch
            myPart.AuxiliarySketch.SketchCI.Entities = colAuxiliarySketch
            myPart.AuxiliarySketch.SketchCI.SketchName = "AuxiliarySketch" & strName
            myPart.AuxiliarySketch.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            myPart.AuxiliarySketch.Depth1 = 0
            myPart.AuxiliarySketch.Depth2 = 0

            'Relief cut
            myPart.Keyway.SketchCI.Entities = colEntitiesReliefGoNoGo
            myPart.Keyway.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            myPart.Keyway.IsCut = True
            ' Only the sector gage gets the sector relief names; both composite gages share the
            ' TIF relief names.
            If Spline_Gages_EXT = CADCreatingGoNoGo.NotGo_Sector_Ring_Gage Then
                myPart.Keyway.SketchCI.SketchName = "SectorReliefSketch"
                myPart.Keyway.Name = "SectorRelief"
            Else
                myPart.Keyway.SketchCI.SketchName = "TIFReliefSketch"
                myPart.Keyway.Name = "TIFRelief"
            End If

            PartCADGoNoGo = myPart
        End Get
    End Property


#End Region


End Class
