Imports System.ComponentModel
Imports System.Math

''' <summary>
''' The CAD part of a synchronous belt pulley and the notices kept by slot.
''' </summary>
Partial Public Class GearBelt
    Inherits HubBore

    ''' <summary>
    ''' Notices by slot number; slot 44 holds the note on how far the CAD model of the belt pitch
    ''' suits manufacturing, written when Diameter_Pitch is read.
    ''' </summary>
    <NonSerialized()> Private m_colNotices As Dictionary(Of Short, String)

    <Browsable(False)>
    Default Public Property myDB(ByVal intSlot As Short) As String
        Get
            Dim strNotice As String = Nothing
            If m_colNotices IsNot Nothing Then m_colNotices.TryGetValue(intSlot, strNotice)
            Return strNotice
        End Get
        Set(ByVal value As String)
            If m_colNotices Is Nothing Then m_colNotices = New Dictionary(Of Short, String)
            m_colNotices(intSlot) = value
        End Set
    End Property

    ''' <summary>
    ''' The part as CAD features: the pulley body (with flanges) revolved about X, one tooth space
    ''' cut through the face width and patterned round the pulley, the hubs, the bore and the
    ''' keyway. The tooth is drawn by lines and arcs where the pitch has that form, otherwise by
    ''' the spline through myDB.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PartCAD(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            Dim myPart As New PartFeaturesALL
            myPart.Units = Inch
            myPart.PartName = strName

            Dim RevolveAxis As New LineCI
            RevolveAxis.Xs = 0 : RevolveAxis.Ys = 0
            RevolveAxis.Xe = 1 : RevolveAxis.Ye = 0
            RevolveAxis.Restraint(0) = EntitiesCI.Restraints.Fixed
            RevolveAxis.Construction = True

            With myPart.SketchRevolveBase
                .Axis = RevolveAxis
                .Name = strName
                .Degrees = 360
                .IsCut = False
                .SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                .SketchCI.Entities = colRevolveGearBelt
                .SketchCI.SketchName = "SketchRevolve" & strName
            End With

            Dim colTooth As Collection = colToothEntitiesByLinesArcs(blnForDXF)
            If colTooth.Count = 0 Then colTooth = colToothEntitiesBySpline(blnForDXF)
            With myPart.SketchExtrudeTooth
                .SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                .SketchCI.Entities = colTooth
                .SketchCI.SketchName = "SketchTooth" & strName
                .Name = "ToothExtrudeCut" & strName
                .Depth1 = dblFaceWidth / 2
                .Depth2 = dblFaceWidth / 2
                .IsCut = True
                .intSideSE = 2
                .Offset = 0
            End With

            With myPart.Pattern
                .Name = "Pattern" & strName
                .Plane = PartFeaturesALL.PlanesCI.Front
                .RepeatIncrement = 2 * PI / intNumberOfTeeth
                .dblPatternRadius = dblPitchDiameter / 2
                .PatternType = EntitiesCI.PatternType.Circular
                .TeethToPattern = intTeethToPattern
                .blnGeoPattern = True
            End With

            With myPart.HubRevolve1
                .SketchCI.Entities = colHubRevolveEntities(1, dblMidPlane)
                .SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                .SketchCI.SketchName = "HubSketchSide1"
                .Name = "HubRevolve1"
                .Degrees = 360
                .IsCut = Not dblHubLengthSide(1) > 0
            End With
            With myPart.HubRevolve2
                .SketchCI.Entities = colHubRevolveEntities(2, dblMidPlane)
                .SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                .SketchCI.SketchName = "HubSketchSide2"
                .Name = "HubRevolve2"
                .Degrees = 360
                .IsCut = Not dblHubLengthSide(2) > 0
            End With

            With myPart.TaperBoreRevolve
                .SketchCI.Entities = colBoreCutRevolveEntities(Me, 0)
                .SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
                .SketchCI.SketchName = "BoreRevolveSketch"
                .Axis = RevolveAxis
                .Degrees = 360
                .IsCut = True
                .Name = "BoreRevolveCut"
            End With
            myPart.objBore = Formulas.GetChildBoreObject(Me)

            With myPart.AuxiliarySketch
                .SketchCI.Entities = colAuxiliarySketch
                .SketchCI.SketchName = "AuxiliarySketch" & strName
                .SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                .Depth1 = 0
                .Depth2 = 0
            End With

            With myPart.Keyway
                .SketchCI.Entities = colKeyway(Me, 0)
                .SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
                .SketchCI.SketchName = "KeywaySketch"
                .Name = "Keyway"
                .IsCut = True
            End With

            Return myPart
        End Get
    End Property

End Class
