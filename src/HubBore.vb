Imports System.ComponentModel

''' <summary>
''' Hub, bore, keyway and split taper bushing of a component (base of Materials, Sprocket, GearBelt
''' and BeltPulley). Lengths are kept in the component's units. Side 1 is the +X (+Z in the
''' assembly) face of the part, side 2 the -X face. The revolve profiles are drawn in the Right
''' plane with X along the axis and Y radial; the keyway sketch in the Front plane.
''' </summary>
<Serializable()> Public MustInherit Class HubBore
    Inherits Mating

    ''' <summary>
    ''' Keyway choice. 0 is left unused: the Keyway overrides read a stored 0 as "never set" and
    ''' give None (1). The standard sizes come from ANSI B17.1 (inch square and flat keys) and DIN
    ''' 6885 (metric); Non_Standard takes the keyseat width and depth the user types.
    ''' </summary>
    Public Enum BoreKeyway
        None = 1
        ANSI_Square = 2
        ANSI_Rectangular = 3
        DIN_6885 = 4
        Non_Standard = 5
    End Enum

    ''' <summary>
    ''' The face from which the split taper bushing is put in.
    ''' </summary>
    Public Enum BushingSide
        Side_1 = 1
        Side_2 = 2
    End Enum

    Private m_dblBore As Double = 0.5
    Private m_dblBoreChamfer As Double
    ''' <summary>
    ''' Index 1 and 2 are the hub sides; 0 is not used. A diameter of 0 means no hub on that side.
    ''' </summary>
    Private m_dblHubDiameter(2) As Double
    Private m_dblHubProjection(2) As Double
    Private m_dblHubChamfer(2) As Double
    Private m_Keyway As BoreKeyway = BoreKeyway.None
    Protected m_dblKeyWidth As Double
    Protected m_dblKeyDepth As Double
    Private m_BushingSide As BushingSide = BushingSide.Side_1
    Private m_BushingStyle As Bushing.MountingStyle = Bushing.MountingStyle.None

#Region "Data"

    ''' <summary>
    ''' Bore diameter. The argument is the component asked about (callers pass the part itself);
    ''' it may be left out.
    ''' </summary>
    <Browsable(False)>
    Public Property dblBore(Optional ByVal objComponent As Object = Nothing) As Double
        Get
            Return m_dblBore
        End Get
        Set(ByVal value As Double)
            m_dblBore = value
        End Set
    End Property

    <Browsable(False)>
    Public Property dblBoreChamfer() As Double
        Get
            Return m_dblBoreChamfer
        End Get
        Set(ByVal value As Double)
            m_dblBoreChamfer = value
        End Set
    End Property

    <Browsable(False)>
    Public Property dblHubDiameterSide(ByVal intSide As Short) As Double
        Get
            Return m_dblHubDiameter(intSide)
        End Get
        Set(ByVal value As Double)
            m_dblHubDiameter(intSide) = value
        End Set
    End Property

    ''' <summary>
    ''' How far the hub stands out of the face on that side. dblHubLengthSide, dblHubWidthSide and
    ''' HubLen are the same value under the names the pulley and sprocket code use.
    ''' </summary>
    <Browsable(False)>
    Public Property dblHubProjectionSide(ByVal intSide As Short) As Double
        Get
            Return m_dblHubProjection(intSide)
        End Get
        Set(ByVal value As Double)
            m_dblHubProjection(intSide) = value
        End Set
    End Property

    <Browsable(False)>
    Public Property dblHubLengthSide(ByVal intSide As Short) As Double
        Get
            Return m_dblHubProjection(intSide)
        End Get
        Set(ByVal value As Double)
            m_dblHubProjection(intSide) = value
        End Set
    End Property

    <Browsable(False)>
    Public Property dblHubWidthSide(ByVal intSide As Short) As Double
        Get
            Return m_dblHubProjection(intSide)
        End Get
        Set(ByVal value As Double)
            m_dblHubProjection(intSide) = value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property HubLen(ByVal intSide As Short) As Double
        Get
            Return m_dblHubProjection(intSide)
        End Get
    End Property

    ''' <summary>
    ''' The chamfer on the outer edge of the hub face of that side.
    ''' </summary>
    <Browsable(False)>
    Public Property dblHubFilletSide(ByVal intSide As Short) As Double
        Get
            Return m_dblHubChamfer(intSide)
        End Get
        Set(ByVal value As Double)
            m_dblHubChamfer(intSide) = value
        End Set
    End Property

    ''' <summary>
    ''' Keyseat width for a keyway choice and bore (in this part's units, Inch as for the part).
    ''' </summary>
    Public Function dblKeyWidth(ByVal enmKeyway As BoreKeyway, ByVal dblBoreDia As Double, ByVal dblInch As Double) As Double
        Return KeySize(enmKeyway, dblBoreDia, dblInch, True)
    End Function

    ''' <summary>
    ''' Keyseat depth in the hub, from the bore surface at the keyway centre line.
    ''' </summary>
    Public Function dblKeyHeight(ByVal enmKeyway As BoreKeyway, ByVal dblBoreDia As Double, ByVal dblInch As Double) As Double
        Return KeySize(enmKeyway, dblBoreDia, dblInch, False)
    End Function

    ''' <summary>
    ''' ANSI B17.1: key width by bore (inches, upper bound of each bore range); the hub keyseat is
    ''' half the key height (square: height = width, flat: height = 3/4 width). DIN 6885-1: key
    ''' width and hub keyseat depth t2 by bore (mm, upper bound). Bores beyond the tables take the
    ''' last row.
    ''' </summary>
    Private Function KeySize(ByVal enmKeyway As BoreKeyway, ByVal dblBoreDia As Double, ByVal dblInch As Double, ByVal blnWidth As Boolean) As Double
        Select Case enmKeyway
            Case BoreKeyway.ANSI_Square, BoreKeyway.ANSI_Rectangular
                Dim dblBoreIn As Double = dblBoreDia / dblInch
                Dim dblMax() As Double = {0.4375, 0.5625, 0.875, 1.25, 1.375, 1.75, 2.25, 2.75, 3.25, 3.75, 4.5, 5.5, 6.5}
                Dim dblW() As Double = {0.09375, 0.125, 0.1875, 0.25, 0.3125, 0.375, 0.5, 0.625, 0.75, 0.875, 1.0, 1.25, 1.5}
                Dim i As Integer = 0
                Do While i < dblMax.Length - 1 AndAlso dblBoreIn > dblMax(i)
                    i += 1
                Loop
                If blnWidth Then Return dblW(i) * dblInch
                If enmKeyway = BoreKeyway.ANSI_Square Then Return dblW(i) / 2 * dblInch
                Return dblW(i) * 0.75 / 2 * dblInch
            Case BoreKeyway.DIN_6885
                Dim dblBoreMM As Double = dblBoreDia / dblInch * 25.4
                Dim dblMax() As Double = {8, 10, 12, 17, 22, 30, 38, 44, 50, 58, 65, 75, 85, 95, 110, 130, 150}
                Dim dblB() As Double = {2, 3, 4, 5, 6, 8, 10, 12, 14, 16, 18, 20, 22, 25, 28, 32, 36}
                Dim dblT2() As Double = {1.0, 1.4, 1.8, 2.3, 2.8, 3.3, 3.3, 3.3, 3.8, 4.3, 4.4, 4.9, 5.4, 5.4, 6.4, 7.4, 8.4}
                Dim i As Integer = 0
                Do While i < dblMax.Length - 1 AndAlso dblBoreMM > dblMax(i)
                    i += 1
                Loop
                If blnWidth Then Return dblB(i) / 25.4 * dblInch
                Return dblT2(i) / 25.4 * dblInch
            Case BoreKeyway.Non_Standard
                If blnWidth Then Return m_dblKeyWidth
                Return m_dblKeyDepth
            Case Else
                Return 0
        End Select
    End Function

#End Region

#Region "Hub Data Properties"

    <Category("z Hub Data"), Description("Specifies the type of keyway, if any.")>
    Public Overridable Property Keyway() As BoreKeyway
        Get
            Return m_Keyway
        End Get
        Set(ByVal value As BoreKeyway)
            If Not blnLocked Then m_Keyway = value
        End Set
    End Property

    <Category("z Hub Data"), Description("Defines the diameter of the bore.")>
    Public Property Bore() As String
        Get
            Return Format(dblBore, strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            SetLength(value, m_dblBore)
        End Set
    End Property

    <Category("z Hub Data"), Description("Defines the chamfer at both ends of the bore.")>
    Public Property Bore_Chamfer() As String
        Get
            Return Format(dblBoreChamfer, strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            SetLength(value, m_dblBoreChamfer)
        End Set
    End Property

    <Category("z Hub Data"), Description("Defines the hub diameter on the 1st side. 0 means no hub.")>
    Public Property Hub_1st_Side_Diameter() As String
        Get
            Return Format(m_dblHubDiameter(1), strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            SetLength(value, m_dblHubDiameter(1))
        End Set
    End Property

    <Category("z Hub Data"), Description("Defines how far the hub projects from the 1st side face.")>
    Public Property Hub_1st_Side_Projection() As String
        Get
            Return Format(m_dblHubProjection(1), strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            SetLength(value, m_dblHubProjection(1))
        End Set
    End Property

    <Category("z Hub Data"), Description("Defines the chamfer on the hub of the 1st side.")>
    Public Property Hub_1st_Side_Chamfer() As String
        Get
            Return Format(m_dblHubChamfer(1), strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            SetLength(value, m_dblHubChamfer(1))
        End Set
    End Property

    <Category("z Hub Data"), Description("Defines the hub diameter on the 2nd side. 0 means no hub.")>
    Public Property Hub_2nd_Side_Diameter() As String
        Get
            Return Format(m_dblHubDiameter(2), strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            SetLength(value, m_dblHubDiameter(2))
        End Set
    End Property

    <Category("z Hub Data"), Description("Defines how far the hub projects from the 2nd side face.")>
    Public Property Hub_2nd_Side_Projection() As String
        Get
            Return Format(m_dblHubProjection(2), strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            SetLength(value, m_dblHubProjection(2))
        End Set
    End Property

    <Category("z Hub Data"), Description("Defines the chamfer on the hub of the 2nd side.")>
    Public Property Hub_2nd_Side_Chamfer() As String
        Get
            Return Format(m_dblHubChamfer(2), strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            SetLength(value, m_dblHubChamfer(2))
        End Set
    End Property

    ''' <summary>
    ''' Keyseat depth in the hub; only a Non_Standard keyway takes a typed value, the standard ones
    ''' show their table value.
    ''' </summary>
    <Category("z Hub Data"), Description("Defines the keyseat depth in the hub.")>
    Public Property Keyseat_Depth() As String
        Get
            Return Format(dblKeyHeight(Keyway, dblBore, Inch), strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            If Keyway = BoreKeyway.Non_Standard Then SetLength(value, m_dblKeyDepth)
        End Set
    End Property

    <Category("z Hub Data"), Description("Defines the keyseat width.")>
    Public Property Keyseat_Width() As String
        Get
            Return Format(dblKeyWidth(Keyway, dblBore, Inch), strDecimals & LengthUnits)
        End Get
        Set(ByVal value As String)
            If Keyway = BoreKeyway.Non_Standard Then SetLength(value, m_dblKeyWidth)
        End Set
    End Property

    <Category("z Hub Data"), Description("Sets the side from which the split taper bushing is mounted.")>
    Public Property Mounting_Bushing_Side() As BushingSide
        Get
            Return m_BushingSide
        End Get
        Set(ByVal value As BushingSide)
            If Not blnLocked Then m_BushingSide = value
        End Set
    End Property

    <Category("z Hub Data"), Description("Sets the split taper bushing, if any, mounted in the bore.")>
    Public Property Mounting_Split_Taper_Bushing() As Bushing.MountingStyle
        Get
            Return m_BushingStyle
        End Get
        Set(ByVal value As Bushing.MountingStyle)
            If Not blnLocked Then m_BushingStyle = value
        End Set
    End Property

    ''' <summary>
    ''' Reads a length typed with or without units into the field; invalid text, a negative value
    ''' or a locked part leave it as it was.
    ''' </summary>
    Private Sub SetLength(ByVal strValue As String, ByRef dblField As Double)
        Dim dblValue As Double
        Dim blnOK As Boolean
        If blnLocked Then Exit Sub
        ExtractLinearValue(strValue, dblValue, 4, LengthUnits, blnOK)
        If blnOK AndAlso dblValue >= 0 Then
            If dblField <> dblValue Then IsDirty = True
            dblField = dblValue
        End If
    End Sub

#End Region

#Region "CAD profiles"

    ''' <summary>
    ''' Half-section of the hub on one side for a revolve about the X axis: from the bore out to the
    ''' hub diameter, standing dblHubProjectionSide out of the face at dblMidPlane, with the outer
    ''' edge chamfered. With a projection of 0 or less the profile is the (cut) recess instead. An
    ''' empty collection when the side has no hub.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property colHubRevolveEntities(ByVal intSide As Short, ByVal dblMidPlane As Double) As Collection
        Get
            Dim col As New Collection
            Dim dblR As Double = m_dblHubDiameter(intSide) / 2
            Dim dblP As Double = m_dblHubProjection(intSide)
            If dblR <= 0 Or dblP = 0 Then Return col
            Dim s As Double = If(intSide = 1, 1.0#, -1.0#)
            Dim dblRi As Double = dblBore / 2
            Dim dblX0 As Double = s * dblMidPlane
            Dim dblX1 As Double = s * (dblMidPlane + dblP)
            Dim dblC As Double = Math.Min(m_dblHubChamfer(intSide), Math.Min(Math.Abs(dblP), dblR - dblRi))
            If dblC < 0 Then dblC = 0
            AddLine(col, dblX0, dblRi, dblX0, dblR, EntitiesCI.Restraints.Vertical)
            AddLine(col, dblX0, dblR, dblX1 - s * dblC * Math.Sign(dblP), dblR, EntitiesCI.Restraints.Horizontal)
            If dblC > 0 Then AddLine(col, dblX1 - s * dblC * Math.Sign(dblP), dblR, dblX1, dblR - dblC, -1)
            AddLine(col, dblX1, dblR - dblC, dblX1, dblRi, EntitiesCI.Restraints.Vertical)
            AddLine(col, dblX1, dblRi, dblX0, dblRi, EntitiesCI.Restraints.Horizontal)
            Return col
        End Get
    End Property

    ''' <summary>
    ''' Half-section of the bore for a revolve cut: axis to bore radius over the whole length of the
    ''' part and its hubs, with the bore chamfer at both ends. dblExtra lengthens the cut at both
    ''' ends. The part length comes from the component's dblMidPlane.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property colBoreCutRevolveEntities(ByVal objComponent As Object, ByVal dblExtra As Double) As Collection
        Get
            Dim col As New Collection
            If dblBore <= 0 Then Return col
            Dim dblMid As Double = CDbl(CallByName(objComponent, "dblMidPlane", CallType.Get))
            Dim dblX1 As Double = dblMid + Math.Max(0, m_dblHubProjection(1)) + dblExtra
            Dim dblX2 As Double = -(dblMid + Math.Max(0, m_dblHubProjection(2)) + dblExtra)
            Dim dblR As Double = dblBore / 2
            Dim dblC As Double = Math.Max(0, dblBoreChamfer)
            AddLine(col, dblX2, 0, dblX1, 0, EntitiesCI.Restraints.Horizontal)
            AddLine(col, dblX1, 0, dblX1, dblR + dblC, EntitiesCI.Restraints.Vertical)
            If dblC > 0 Then AddLine(col, dblX1, dblR + dblC, dblX1 - dblC, dblR, -1)
            AddLine(col, dblX1 - dblC, dblR, dblX2 + dblC, dblR, EntitiesCI.Restraints.Horizontal)
            If dblC > 0 Then AddLine(col, dblX2 + dblC, dblR, dblX2, dblR + dblC, -1)
            AddLine(col, dblX2, dblR + dblC, dblX2, 0, EntitiesCI.Restraints.Vertical)
            Return col
        End Get
    End Property

    ''' <summary>
    ''' Keyway cut in the Front plane: a closed outline of the keyseat width standing
    ''' dblKeyHeight beyond the bore, closed by the bore arc. It points along +Y turned by
    ''' dblAngle (radians), and by half a tooth pitch more when the component's Keyway_Position is
    ''' On_Space_Center. Empty when there is no keyway.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property colKeyway(ByVal objComponent As Object, ByVal dblAngle As Double) As Collection
        Get
            Dim col As New Collection
            Dim dblW As Double = dblKeyWidth(Keyway, dblBore, Inch)
            Dim dblH As Double = dblKeyHeight(Keyway, dblBore, Inch)
            Dim dblR As Double = dblBore / 2
            If dblW <= 0 Or dblH <= 0 Or dblR <= dblW / 2 Then Return col
            Dim pi As System.Reflection.PropertyInfo = objComponent.GetType.GetProperty("Keyway_Position")
            If pi IsNot Nothing AndAlso CInt(pi.GetValue(objComponent, Nothing)) = KeywayPos.On_Space_Center Then
                Dim pt As System.Reflection.PropertyInfo = objComponent.GetType.GetProperty("intNumberOfTeeth")
                If pt IsNot Nothing AndAlso pt.GetIndexParameters.Length = 0 AndAlso CDbl(pt.GetValue(objComponent, Nothing)) > 0 Then
                    dblAngle += Math.PI / CDbl(pt.GetValue(objComponent, Nothing))
                End If
            End If
            Dim dblYb As Double = Math.Sqrt(dblR * dblR - dblW * dblW / 4)
            Dim dblYt As Double = dblR + dblH
            Dim c As Double = Math.Cos(dblAngle), sn As Double = Math.Sin(dblAngle)
            ' corners in the unturned frame: x across the key, y outward
            Dim x() As Double = {-dblW / 2, -dblW / 2, dblW / 2, dblW / 2}
            Dim y() As Double = {dblYb, dblYt, dblYt, dblYb}
            Dim rx(3), ry(3) As Double
            For i As Integer = 0 To 3
                rx(i) = x(i) * c - y(i) * sn
                ry(i) = x(i) * sn + y(i) * c
            Next
            AddLine(col, rx(0), ry(0), rx(1), ry(1), -1)
            AddLine(col, rx(1), ry(1), rx(2), ry(2), -1)
            AddLine(col, rx(2), ry(2), rx(3), ry(3), -1)
            Dim objArc As New ArcByCSECI
            objArc.Xc = 0 : objArc.Yc = 0
            objArc.Xs = rx(3) : objArc.Ys = ry(3)
            objArc.Xe = rx(0) : objArc.Ye = ry(0)
            objArc.Direction = 1
            col.Add(objArc)
            Return col
        End Get
    End Property

    ''' <summary>
    ''' Half-section of the split taper bushing for a revolve: from the bore out to the bushing's
    ''' tapered outside, its large end flush with the hub face of Mounting_Bushing_Side and running
    ''' its length into the part. Empty when no bushing is chosen.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property colBushingRevolveEntities(ByVal objComponent As Object) As Collection
        Get
            Dim col As New Collection
            If m_BushingStyle = Bushing.MountingStyle.None Then Return col
            Dim objBushing As New Bushing(m_BushingStyle)
            Dim dblMid As Double = CDbl(CallByName(objComponent, "dblMidPlane", CallType.Get))
            Dim intSide As Short = CShort(m_BushingSide)
            Dim s As Double = If(intSide = 1, 1.0#, -1.0#)
            Dim dblX0 As Double = s * (dblMid + Math.Max(0, m_dblHubProjection(intSide)))
            Dim dblL As Double = objBushing.Length * Inch
            Dim dblX1 As Double = dblX0 - s * dblL
            Dim dblRl As Double = objBushing.Diameter_Large_End * Inch / 2
            Dim dblRs As Double = dblRl - dblL * Math.Tan(objBushing.Taper_Angle_Included / 2 * Math.PI / 180)
            Dim dblRi As Double = dblBore / 2
            AddLine(col, dblX0, dblRi, dblX0, dblRl, EntitiesCI.Restraints.Vertical)
            AddLine(col, dblX0, dblRl, dblX1, dblRs, -1)
            AddLine(col, dblX1, dblRs, dblX1, dblRi, EntitiesCI.Restraints.Vertical)
            AddLine(col, dblX1, dblRi, dblX0, dblRi, EntitiesCI.Restraints.Horizontal)
            Return col
        End Get
    End Property

    ''' <summary>
    ''' Adds a line to the collection; a restraint below 0 adds none.
    ''' </summary>
    Private Shared Sub AddLine(ByVal col As Collection, ByVal xs As Double, ByVal ys As Double, ByVal xe As Double, ByVal ye As Double, ByVal intRestraint As Integer)
        Dim objLine As New LineCI
        objLine.Xs = xs : objLine.Ys = ys
        objLine.Xe = xe : objLine.Ye = ye
        If intRestraint >= 0 Then objLine.Restraint(0) = intRestraint
        col.Add(objLine)
    End Sub

#End Region

End Class
