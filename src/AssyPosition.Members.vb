Imports System.ComponentModel

''' <summary>
''' Mesh values of an assembly position that the drawing, sizing and CAD code read: planet role,
''' shaft angles, backlash direction and the operating pitch diameters of a spur pair.
''' </summary>
Partial Public Class AssyPosition

    Private Const d2r As Double = Math.PI / 180
    Private Const dblTwoPi As Double = 2 * Math.PI

    ''' <summary>Planet style compared with the assembly's PlanetMode; None is an ordinary pair.</summary>
    Public Enum PLANETSTYLE
        None = Options.PlanetMode.None
    End Enum

    <Browsable(False)> Public Property GearType As Spur.GearType
        Get
            Return m_intGearType
        End Get
        Set(value As Spur.GearType)
            m_intGearType = value
        End Set
    End Property

    <Browsable(False)> Public Property blnBelongsToPlanetSet As Boolean
        Get
            Return m_blnBelongsToPlanetSet
        End Get
        Set(value As Boolean)
            m_blnBelongsToPlanetSet = value
        End Set
    End Property

    <Browsable(False)> Public Property blnCenterDistanceLocked As Boolean
        Get
            Return m_blnCenterDistanceLocked
        End Get
        Set(value As Boolean)
            m_blnCenterDistanceLocked = value
        End Set
    End Property

    ''' <summary>Which flank takes the backlash in the drawing.</summary>
    <Browsable(False)> Public Property blnBackLashNormalDirection As Boolean
        Get
            Return m_blnBackLashNormalDirection
        End Get
        Set(value As Boolean)
            m_blnBackLashNormalDirection = value
        End Set
    End Property

    ''' <summary>+1 or −1: the sign the drawing gives the backlash rotation.</summary>
    <Browsable(False)> Public ReadOnly Property intBackLashDirection As Integer
        Get
            Return If(m_blnBackLashNormalDirection, 1, -1)
        End Get
    End Property

    ''' <summary>Shaft angle of a bevel set (sum of the pitch angles), in degrees.</summary>
    <Browsable(False)> Public Property dblSumofPitchAngles As Double
        Get
            Return m_dblSumofPitchAngles
        End Get
        Set(value As Double)
            If value > 0 And value < 180 Then m_dblSumofPitchAngles = value
        End Set
    End Property

    ''' <summary>A bevel gear mated to its pinion is turned by the shaft angle; all else by 0.</summary>
    <Browsable(False)> Public ReadOnly Property dblBevelShaftAngle As Double
        Get
            If TypeOf objComponent Is Bevel AndAlso Mate_Type = MateType.Gear Then Return dblSumofPitchAngles
            Return 0
        End Get
    End Property

    ''' <summary>A face gear pair meshes at 90°; parallel spur pairs at 0°.</summary>
    <Browsable(False)> Public ReadOnly Property dblSpurShaftAngle As Double
        Get
            Dim objMe As Spur = TryCast(objComponent, Spur)
            If objMe Is Nothing Then Return 0
            If objMe.External_Internal_Rack = Spur.ExternalInternalRack.Face Then Return 90
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Crossed axis angle of a helical pair: β1 + β2 for the same hand, |β1 − β2| for opposite
    ''' hands (0 for an ordinary parallel pair).
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property dblSpurCrossShaftAngle As Double
        Get
            Dim objMe As Spur = TryCast(objComponent, Spur)
            If objMe Is Nothing OrElse objParentAssyPosition Is Nothing Then Return 0
            Dim objMate As Spur = TryCast(objParentAssyPosition.objComponent, Spur)
            If objMate Is Nothing Then Return 0
            If objMe.External_Internal_Rack = Spur.ExternalInternalRack.Internal Or objMate.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then Return 0
            If objMe.Helix_Direction = objMate.Helix_Direction Then Return objMe.dblHelicalAngle + objMate.dblHelicalAngle
            Return Math.Abs(objMe.dblHelicalAngle - objMate.dblHelicalAngle)
        End Get
    End Property

    ''' <summary>
    ''' Operating pitch diameter of this position's spur (True) or of its parent's (False) at the
    ''' actual centre distance C: d' = 2C·N / (N1 ± N2), minus for an internal pair. A rack has
    ''' none; its pinion keeps its pitch diameter. 0 without a spur pair.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property dblPitchDiameterOperating(ByVal blnMe As Boolean) As Double
        Get
            Dim objMe As Spur = TryCast(objComponent, Spur)
            If objMe Is Nothing OrElse objParentAssyPosition Is Nothing Then Return 0
            Dim objMate As Spur = TryCast(objParentAssyPosition.objComponent, Spur)
            If objMate Is Nothing Then Return 0
            Dim objOne As Spur = If(blnMe, objMe, objMate)
            Dim objOther As Spur = If(blnMe, objMate, objMe)
            If objOne.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then Return 0
            If objOther.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then Return objOne.dblPitchDiameter
            Dim dblDenominator As Double
            If objOne.External_Internal_Rack = Spur.ExternalInternalRack.Internal Or objOther.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                dblDenominator = Math.Abs(objOne.intNumberOfTeeth - objOther.intNumberOfTeeth)
            Else
                dblDenominator = objOne.intNumberOfTeeth + objOther.intNumberOfTeeth
            End If
            If dblDenominator = 0 Then Return 0
            Return 2 * dblCenterDistanceActual * objOne.intNumberOfTeeth / dblDenominator
        End Get
    End Property

    ''' <summary>Operating pitch diameter of this position's gear (True) or of its mate (False).</summary>
    <Browsable(False)> Public ReadOnly Property dblDiameterActual(ByVal blnMe As Boolean) As Double
        Get
            Return dblPitchDiameterOperating(blnMe)
        End Get
    End Property

    ''' <summary>
    ''' Sizing dimension of the mesh: index 0 the pinion's operating pitch diameter, 1 the gear's
    ''' (AGMA 2001 uses d and F in K = Wt / (d F) and in the contact stress).
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property SF_t(ByVal Index As Integer) As Double
        Get
            Dim d As Double = dblPitchDiameterOperating(Index <> 0)
            If d = 0 Then
                Dim objS As Spur = If(Index = 0, DefaultGTX.objSpurGear1, DefaultGTX.objSpurGear2)
                d = objS.dblPitchDiameter
            End If
            Return d
        End Get
    End Property

    ''' <summary>Measurement between balls of this position's spline (for the clearance values).</summary>
    <Browsable(False)> Public ReadOnly Property dblMBD As Double
        Get
            If TypeOf objComponent Is SplineInherit Then
                Dim objSpline As Object = objComponent
                Return objSpline.dblMBD
            End If
            Return 0
        End Get
    End Property

End Class
