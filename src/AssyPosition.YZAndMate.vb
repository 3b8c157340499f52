' Computes where an assembly position sits in Y and Z, and how far it must turn to mesh with its
' parent. It also holds the mate angle, mate type and parent link that those results depend on. A
' position finds its parent by looking up the name in strMate among the assembly's shared
' collection of positions. Because of that lookup, every coordinate and angle getter recurses up
' the chain of parents until it reaches a position whose mate matches no name. Children add
' offsets to the parent's values, built from center distances, the mate angle and the component
' types on both ends. Setting Y on a belt/chain or gear mate does not store Y; instead it converts
' the value, together with the X delta, back into a center distance and, for belts and chains, an
' angle.
Option Explicit On
Imports System.ComponentModel
Imports System.Windows.Forms
Imports GearTrax.Gear
Imports GearTrax.OrderedPropertyGrid
Imports System.Drawing
Imports GTXR

Partial Public Class AssyPosition

    ''' <summary>
    ''' Returns the absolute Y of this position. For most mates it is the parent's absolute Y plus
    ''' an offset chosen by the parent component type and the mate type. Positions with no parent,
    ''' or with an unmatched mate type, fall back to the stored m_dblY.
    ''' </summary>
    <Browsable(False)> Public Property dblY() As Double


        Get
            ' When the XY lock is set, the stored Y is returned and none of the derived cases
            ' below apply.
            If Me.blnXYLocked Then
                Return Me.m_dblY
            End If
            ' This test runs before any component lookup, so these gear types report zero even
            ' when they have no component or parent.
            If Me.GearType = Spur.GearType.Ring_Gear_Driver Or Me.GearType = Spur.GearType.Ring_Gear_Fixed Or Me.GearType = Spur.GearType.Ring_Gear_Follower Or Me.GearType = Spur.GearType.Planet_Carrier_Driver Or Me.GearType = Spur.GearType.Sun_Driver Or Me.GearType = Spur.GearType.Sun_Fixed Or Me.GearType = Spur.GearType.Sun_Follower Or Me.GearType = Spur.GearType.Planet_Carrier_Follower Then
                'don't move this parts
                Return 0
            End If
            Dim objThis = Me.objComponent
            If objThis Is Nothing Then
                'This should never happen
                Return 0
            End If
            ' The null-conditional gives Nothing when there is no parent position, which sends
            ' control to the root cases at the end of the getter.
            Dim objParent = Me.objParentAssyPosition?.objComponent
            If objParent IsNot Nothing Then
                If TypeOf objParent Is Spur Then
                    If Me.intMateType = MateType.Gear Then
                        ' When one rack meshes another rack, the Y offset is fixed at zero.
                        If objParent.External_Internal_Rack = Spur.ExternalInternalRack.Rack And objThis.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                            'This instance is not an internal
                            Return 0
                        Else
                            'Look out for mirror
                            If objThis.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                                ' Here this part is the rack. Y is the center distance times
                                ' sin(mate angle) plus the parent's Y, plus a shift of
                                ' intRackTeethOffset circular pitches along the rack, projected
                                ' with cos(angle). Example: C=2, angle 90 gives the parent's Y+2,
                                ' and the shift term drops out because cos 90 = 0.
                                Return Me.dblCenterDistanceActual * Math.Sin((Me.sngMateAngle) * (Math.PI / 180)) + Me.objParentAssyPosition.dblY + (Me.intRackTeethOffset * objThis.dblCirclePitch * Math.Cos((Me.sngMateAngle) * (Math.PI / 180)))
                            ElseIf objParent.External_Internal_Rack = Spur.ExternalInternalRack.Rack And objThis.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                                ' Here the parent is the rack and this part is an external gear.
                                ' The formula is the same as above, but the teeth shift is
                                ' subtracted, so the same offset moves the gear the opposite way
                                ' along the rack.
                                Return Me.dblCenterDistanceActual * Math.Sin((Me.sngMateAngle) * (Math.PI / 180)) + Me.objParentAssyPosition.dblY - (Me.intRackTeethOffset * objThis.dblCirclePitch * Math.Cos((Me.sngMateAngle) * (Math.PI / 180)))
                            ElseIf objParent.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                                ' A non-external, non-rack child of a rack is placed at the
                                ' parent's mate angle plus 180 degrees instead of its own angle,
                                ' and no teeth shift is applied.
                                Return Me.dblCenterDistanceActual * Math.Sin((Me.objParentAssyPosition.sngMateAngle + 180) * (Math.PI / 180)) + Me.objParentAssyPosition.dblY
                            ElseIf objParent.External_Internal_Rack = Spur.ExternalInternalRack.Face Then
                                Return 0
                            Else
                                ' The own-units offset is divided by this part's inch and the
                                ' parent's Y by the parent's inch, then the sum is scaled by this
                                ' part's inch. That rescales the parent's Y into this part's
                                ' units. Example: parent inch 1, this inch 25.4, parent Y 1 gives
                                ' a contribution of 25.4.
                                Return ((((Me.dblCenterDistanceActual * Math.Sin((Me.sngMateAngle) * (Math.PI / 180))) / objThis.inch) + (objParentAssyPosition.dblY / objParent.inch))) * objThis.inch
                            End If
                        End If
                    Else
                        Select Me.intMateType
                            ' A bore mate and every other non-gear mate onto a spur both end up at
                            ' the parent's Y, so the Select does not change the result.
                            Case MateType.Bore
                                'This is above
                                Return objParentAssyPosition.dblY
                            Case Else
                        End Select
                        Return objParentAssyPosition.dblY
                    End If
                ElseIf TypeOf objParent Is Bevel Then
                    ' On a bevel parent, shaft and gear mates take the parent's Y unchanged, while
                    ' other mates keep the stored Y.
                    If Me.intMateType = MateType.Shaft Then
                        Return objParentAssyPosition.dblY
                    ElseIf Me.intMateType = MateType.Gear Then
                        'This is above
                        Return objParentAssyPosition.dblY
                    Else
                        Return Me.m_dblY
                    End If
                ElseIf TypeOf objParent Is Sprocket Then
                    If Me.intMateType = MateType.Belt_or_Chain Then
                        ' Chain mates use the chain center distance. Example: C=100, angle 30
                        ' gives 100·0.5 = 50 above the parent's Y.
                        Return Me.dblCenterDistanceChain * Math.Sin((Me.sngMateAngle) * (Math.PI / 180)) + objParentAssyPosition.dblY
                    ElseIf Me.intMateType = MateType.Shaft Then
                        Return objParentAssyPosition.dblY
                    Else
                        Return Me.m_dblY
                    End If

                ElseIf TypeOf objParent Is GearBelt Then
                    If Me.intMateType = MateType.Belt_or_Chain Then
                        ' This is the same polar placement as the chain case, using the gear-belt
                        ' center distance.
                        Return Me.dblCenterDistanceGearBelt * Math.Sin((Me.sngMateAngle) * (Math.PI / 180)) + objParentAssyPosition.dblY
                    Else
                        Return Me.m_dblY
                    End If

                ElseIf TypeOf objParent Is BeltPulley Then
                    If Me.intMateType = MateType.Belt_or_Chain Then
                        ' This is the same polar placement again, using the vee-belt center
                        ' distance. Shaft mates share the parent's Y.
                        Return Me.dblCenterDistanceVeeBelt * Math.Sin((Me.sngMateAngle) * (Math.PI / 180)) + objParentAssyPosition.dblY
                    ElseIf Me.intMateType = MateType.Shaft Then
                        Return objParentAssyPosition.dblY
                    Else
                        Return Me.m_dblY
                    End If

                ElseIf TypeOf Me.objComponent Is SplineInternal Then
                    If Me.intMateType = MateType.Shaft Then
                        Return objParentAssyPosition.dblY
                    Else
                        Return Me.m_dblY
                    End If

                ElseIf TypeOf Me.objComponent Is SplineExternal Then
                    If Me.intMateType = MateType.Shaft Then
                        Return objParentAssyPosition.dblY
                    Else
                        Return Me.m_dblY
                    End If

                ElseIf TypeOf objParent Is WormGearSet Then

                    ' A spur on a worm set is placed below the parent. The distance is half the
                    ' sum of the worm pitch diameter (converted into the spur's units through the
                    ' Inch ratio) and the spur pitch diameter, less the addendum modification.
                    ' Example: worm 1 (Inch 1) and spur 50.8 (Inch 25.4) give (25.4+50.8)/2 = 38.1
                    ' below.
                    Dim objParentWGS = CType(objParent, WormGearSet)
                    If TypeOf objThis Is Spur Then
                        Dim objThisSpur = CType(objThis, Spur)
                        Return Me.objParentAssyPosition.dblY - ((objParentWGS.dblWormPitchDiameter / objParentWGS.Inch * objThisSpur.Inch + objThisSpur.dblPitchDiameter) / 2) - objThis.dblAddendumModification
                    Else
                        Return Me.objParentAssyPosition.dblY
                    End If

                ElseIf TypeOf objParent Is CycloidalSet Then

                    ' Cycloidal and elliptical children share the parent's Y, whatever the mate
                    ' type.
                    Return Me.objParentAssyPosition.dblY

                ElseIf TypeOf objParent Is Elliptical Then

                    Return Me.objParentAssyPosition.dblY

                Else

                    ' Parent component types not listed above place the child at zero.
                    Return 0

                End If

            ElseIf TypeOf objThis Is Spur Then
                ' A rack with no parent adds intRackTeethOffset circular pitches to its stored Y.
                ' Any other root returns the stored Y as it is.
                If objThis.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                    'Don't worry about finding the next higher or lower mate above or below this rack
                    Return Me.m_dblY + Me.intRackTeethOffset * objThis.dblCirclePitch
                Else
                    Return Me.m_dblY

                End If
            Else
                Return Me.m_dblY
            End If
        End Get
        Set(ByVal value As Double)
            ' For belt/chain mates the value is taken as the Y offset from the parent. Combined
            ' with the X delta it yields the center distance (the hypotenuse) and the mate angle,
            ' and m_dblY is left unchanged.
            If Me.intMateType = MateType.Belt_or_Chain Then
                Dim x As Double = Me.dblXdelta
                Dim fltCorrectAngle As Single
                Dim y As Double = value
                fltCorrectAngle = 0
                ' Atan only returns -90..90 degrees, so 180 is added for the left half-plane and
                ' 360 for the lower right. Example: x=-3, y=4 gives -53.13+180 = 126.87; x=3, y=-4
                ' gives 306.87.
                If x < 0 And y > 0 Then
                    fltCorrectAngle = 180
                ElseIf x < 0 And y < 0 Then
                    fltCorrectAngle = 180
                ElseIf x > 0 And y < 0 Then
                    fltCorrectAngle = 360
                End If
                ' Only the center distance that matches the component type is written. Any other
                ' component keeps its distances and only gets the angle below.
                If TypeOf Me.objComponent Is Sprocket Then
                    Me.dblCenterDistanceChain = Math.Sqrt((value ^ 2) + (x ^ 2))
                ElseIf TypeOf Me.objComponent Is BeltPulley Then
                    Me.dblCenterDistanceVeeBelt = Math.Sqrt((value ^ 2) + (x ^ 2))
                ElseIf TypeOf Me.objComponent Is GearBelt Then
                    Me.dblCenterDistanceGearBelt = Math.Sqrt((value ^ 2) + (x ^ 2))
                End If

                If value <> 0 Then
                    ' When x is 0, y/x is infinite in Double division, so Atan returns ±90 and no
                    ' correction is added; a negative Y therefore gives -90.
                    sngMateAngle = Math.Atan(y / x) / (Math.PI / 180) + fltCorrectAngle
                Else
                    ' A zero Y gives angle 180 when x is negative, otherwise 0.
                    If x < 0 Then
                        sngMateAngle = 180
                    Else
                        sngMateAngle = 0
                    End If
                End If

            ElseIf Me.intMateType = MateType.Gear Then
                ' Gear mates on a spur update only the spur center distance from the same
                ' hypotenuse. The mate angle stays as it was.
                Dim x As Double = Me.dblXdelta
                If TypeOf Me.objComponent Is Spur Then
                    Me.dblCenterDistanceSpur = Math.Sqrt((value ^ 2) + (x ^ 2))
                End If
            Else
                ' Other mates store Y directly. Since the getter derives Y for many parent and
                ' mate combinations, the stored value may not be what a later read returns.
                Me.m_dblY = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gives Y relative to the parent, or the absolute Y when there is no parent.
    ''' </summary>
    <Browsable(False)> Public Property dblYdelta() As Double
        Get
            Dim objParentAssyPosition As AssyPosition = Me.objParentAssyPosition
            If objParentAssyPosition IsNot Nothing Then
                'substract delta Y from last position
                Return Me.dblY - objParentAssyPosition.dblY
            Else
                Return Me.dblY
            End If
        End Get
        Set(ByVal value As Double)
            Dim objParentAssyPosition As AssyPosition = Me.objParentAssyPosition
            ' The parent's Y is added back only for mates whose dblY setter stores an absolute
            ' value. The belt/chain and gear setters already read their input as an offset from
            ' the parent, so the delta is passed to them unchanged.
            If objParentAssyPosition IsNot Nothing AndAlso Me.intMateType <> MateType.Belt_or_Chain AndAlso Me.intMateType <> MateType.Gear Then
                Me.dblY = value + objParentAssyPosition.dblY
            Else
                Me.dblY = value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Absolute Z works like Y. Children build on the parent's Z, joined parts stack by mid-planes,
    ''' and a gear on a face gear gets a fixed height.
    ''' </summary>
    <Browsable(False)> Public Property dblZ() As Double
        Get
            'add z to delta Z
            Dim objParentAssyPosition As AssyPosition = Me.objParentAssyPosition
            If objParentAssyPosition IsNot Nothing Then
                ' Side 1 places this part above the parent by both mid-planes and side 2 places it
                ' below. Example: parent Z 0 with mid-planes 5 and 3 gives 8 for side 1 and -8 for
                ' side 2.
                If Me.intMateType = MateType.Joined_Part_Side_1 Then
                    Dim objParentComponent = objParentAssyPosition.objComponent
                    Dim objThisComponent = Me.objComponent
                    If objThisComponent Is Nothing Then
                        Return 0
                    End If
                    Return objParentAssyPosition.dblZ + objParentComponent.dblMidPlane + objThisComponent.dblMidPlane

                ElseIf Me.intMateType = MateType.Joined_Part_Side_2 Then
                    Dim objParentComponent = objParentAssyPosition.objComponent
                    Dim objThisComponent = Me.objComponent
                    If objThisComponent Is Nothing Then
                        Return 0
                    End If
                    Return objParentAssyPosition.dblZ - objParentComponent.dblMidPlane - objThisComponent.dblMidPlane
                Else
                    Dim objParentComponent As Object = Nothing
                    If objParentAssyPosition Is Nothing Then
                        objParentComponent = Nothing
                    Else
                        objParentComponent = objParentAssyPosition.objComponent
                    End If
                    Dim objThisComponent = Me.objComponent
                    If objThisComponent Is Nothing Then
                        Return 0
                    End If
                    If TypeOf objParentComponent Is Spur Then
                        If Me.intMateType = MateType.Gear Then
                            ' A gear meshing a face gear gets an absolute Z of half its pitch
                            ' diameter plus its addendum modification plus the center distance
                            ' extension. The parent's Z and the stored Z are ignored.
                            If objParentComponent.External_Internal_Rack = Spur.ExternalInternalRack.Face Then

                                Dim objParentSpur = CType(objParentComponent, Spur)

                                Return objThisComponent.dblpitchdiameter / 2 + objThisComponent.dblAddendumModification + Me.dblCenterDistanceExtension

                            Else
                                ' Every other case is the parent's Z plus the stored offset
                                ' m_dblZ.
                                Return objParentAssyPosition.dblZ + Me.m_dblZ
                            End If
                        Else
                            Return objParentAssyPosition.dblZ + Me.m_dblZ
                        End If
                    Else
                        Return objParentAssyPosition.dblZ + Me.m_dblZ
                    End If
                End If
            Else
                Return Me.m_dblZ
            End If
        End Get
        Set(ByVal value As Double)
            Me.m_dblZ = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the same field as the dblZ setter. For joined and face-gear mates, whose Z
    ''' is derived, this stored offset is not the same as the difference from the parent's Z.
    ''' </summary>
    <Browsable(False)> Public Property dblZdelta() As Double
        Get
            Return Me.m_dblZ
        End Get
        Set(ByVal value As Double)
            Me.m_dblZ = value
        End Set
    End Property

    ''' <summary>
    ''' Shown in the grid as text with three decimals and a "deg" suffix. Input that fails to parse,
    ''' or lies outside the open range -360..360, is dropped without any message.
    ''' </summary>
    <Category("a Mating Component"), PropertyOrder(102), Description("Mating Angle defines the angular position of the part relative to it's parent part. Specifing 90 degrees would put the component at 12:00 relative to the parent component.")> Public Property Mate_Angle() As String
        Get
            Return Format(Me.sngMateAngle, "0.000deg")

        End Get
        Set(ByVal value As String)
            Dim dblConvertAngle As Double
            Dim blnValidNum As Boolean
            ExtractDegreeValue(value, dblConvertAngle, 4, blnValidNum)

            If blnValidNum = True Then
                If dblConvertAngle < 360 And dblConvertAngle > -360 Then
                    ' Values are compared after rounding to three decimals, so smaller changes are
                    ' stored without marking the object dirty.
                    If Math.Round(Me.m_sngMateAngle, 3) <> Math.Round(dblConvertAngle, 3) Then
                        Me.IsDirty = True

                    End If
                    ' The assignment narrows to Single, so the stored angle carries less precision
                    ' than the parsed Double.
                    Me.m_sngMateAngle = dblConvertAngle

                End If

            End If

        End Set

    End Property

    ''' <summary>
    ''' Writes the same backing field as intMateType. Reading it skips the face-gear tooth check
    ''' that the intMateType getter performs.
    ''' </summary>
    <Category("a Mating Component"), PropertyOrder(101), Description("Mate Type is the type of mate a component has to its parent component.  Each component can have only one parent while a component may have many child components.")> Public Property Mate_Type() As MateType
        Get
            Return Me.m_intMateType
        End Get
        Set(ByVal value As MateType)
            Me.m_intMateType = value
        End Set
    End Property

    ''' <summary>
    ''' The mate angle in degrees, read by the Y getter and setter and by the compensation getter.
    ''' </summary>
    <Browsable(False)> Public Property sngMateAngle() As Single
        Get
            Return Me.m_sngMateAngle
        End Get
        Set(ByVal value As Single)
            Me.m_sngMateAngle = value

        End Set
    End Property

    ''' <summary>
    ''' Gives the rotation that lines this part's teeth up with its parent's. It is mostly in
    ''' radians and is built from the parent's own compensation, so each read recurses to the root.
    ''' Several gear branches write through the setter and then return the field, which means
    ''' reading it also updates the stored value.
    ''' </summary>
    <Browsable(False)> Public Property sngMateCompensateAngle() As Single
        Get
            ' In planet mode, gear types other than 0 and Follower keep their stored value, as do
            ' positions with no mate name.
            If Not (Default1.objAssemblyGearTeq.PlanetMode = 0) And Not (Me.GearType = 0) And Not (Me.GearType = Spur.GearType.Follower) Then
                Return Me.m_sngMateCompensateAngle
            ElseIf Me.strMate = "" Or Me.strMate = "None" Or Me.strMate = "n/a" Then
                Return Me.m_sngMateCompensateAngle
            Else
                Dim objThis = Formulas.GetComponetFromAP(Me)
                Dim objParentAssyPosition As AssyPosition = Me.objParentAssyPosition
                Dim objParentComponent = Me.objComponentParent
                ' In Visual Basic, a property Get that ends without Return yields 0. Gear pairs
                ' not matched by the type tests below, and a worm-set parent whose child is not a
                ' spur, therefore read as 0.
                If Me.intMateType = MateType.Gear Then
                    If TypeOf objParentComponent Is Spur And TypeOf objThis Is Spur Then
                        Dim objParentSpur = CType(objParentComponent, Spur)
                        Dim objThisSpur = CType(objThis, Spur)
                        If Me.intMateType = MateType.Gear Then
                            Dim sngThisMateAngle As Single
                            If objThisSpur.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                                ' A rack child uses its own mate angle in radians, minus half of
                                ' the parent's tooth angle π/N, minus the parent's compensation.
                                ' Example: N=20 and 90° give 1.4137 minus the parent's
                                ' compensation.
                                Dim sngHalfArcAngleParent As Single = Math.PI / objParentSpur.intNumberOfTeeth
                                sngThisMateAngle = Me.sngMateAngle * (Math.PI / 180)
                                Dim sngOddAdustment As Single
                                If Formulas.IsEven(objParentSpur.intNumberOfTeeth) Then
                                    sngOddAdustment = 0  'No adustment needed
                                Else
                                    sngOddAdustment = 0
                                End If
                                Return -objParentAssyPosition.sngMateCompensateAngle + sngThisMateAngle + sngOddAdustment - sngHalfArcAngleParent
                            ElseIf objParentSpur.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                                ' For a rack parent, the parent's mate angle plus half a tooth π/N
                                ' is reduced by 20/N times the parent's compensation. Example:
                                ' N=40 subtracts half of the parent's compensation.
                                sngThisMateAngle = objParentAssyPosition.sngMateAngle * (Math.PI / 180)
                                Dim sngHalfArcAngleThis As Single = Math.PI / objThisSpur.intNumberOfTeeth
                                Dim sngBacklashGapCorrection As Single = 20 / objThisSpur.intNumberOfTeeth * objParentAssyPosition.sngMateCompensateAngle
                                Return sngThisMateAngle + sngHalfArcAngleThis - sngBacklashGapCorrection

                            Else
                                'This Compensation adjustment is based on gears rotateing on a pivot point not in position, like angle of oil pump drive gear on crank shaft,  May need unique adjustmentse 
                                sngThisMateAngle = Me.sngMateAngle / 360 * Math.PI * objParentSpur.dblPitchDiameter / objParentSpur.Inch * objThisSpur.Inch
                                'This changes to sngThisMateAngle from IN to degrees
                                sngThisMateAngle = sngThisMateAngle / (objThisSpur.dblPitchDiameter * Math.PI) * 360

                                ' The lines above turn the mate angle into arc length on the
                                ' parent's pitch circle and then back into degrees on this part's
                                ' circle, which works out to angle × parentPD/thisPD. Example: 90°
                                ' with PD 60 on 30 gives 180°.
                                Dim sngOverRidePlanetSunOrientation As Single = Me.sngMateAngle
                                ' With an internal parent, the mate angle is subtracted, half a
                                ' tooth is added, and the result is negated. The parent's
                                ' compensation is scaled by the pitch-diameter ratio and
                                ' subtracted.
                                If objParentComponent.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                    sngThisMateAngle = sngThisMateAngle - sngOverRidePlanetSunOrientation
                                    sngThisMateAngle = sngThisMateAngle * (Math.PI / 180) + Math.PI / objThisSpur.intNumberOfTeeth
                                    Me.sngMateCompensateAngle = -sngThisMateAngle - objParentAssyPosition.sngMateCompensateAngle * (objParentSpur.dblPitchDiameter / objParentSpur.Inch * objThisSpur.Inch / objThisSpur.dblPitchDiameter)
                                ElseIf objThisSpur.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                    sngThisMateAngle = sngThisMateAngle + sngOverRidePlanetSunOrientation
                                    ' When this part is internal, a half-tooth shift of 180/N
                                    ' degrees is added only when the parent's and this part's
                                    ' tooth counts have the same parity.
                                    If Not Formulas.IsEven(objParentSpur.intNumberOfTeeth) Then
                                        If Not Formulas.IsEven(objThisSpur.intNumberOfTeeth) Then
                                            sngThisMateAngle = sngThisMateAngle + (Math.PI / objThisSpur.intNumberOfTeeth) / (Math.PI / 180)
                                        End If
                                    Else
                                        If Formulas.IsEven(objThisSpur.intNumberOfTeeth) Then
                                            sngThisMateAngle = sngThisMateAngle + (Math.PI / objThisSpur.intNumberOfTeeth) / (Math.PI / 180)
                                        End If
                                    End If

                                    If objThisSpur.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                        Me.sngMateCompensateAngle = sngThisMateAngle * (Math.PI / 180) - objParentAssyPosition.sngMateCompensateAngle * (objParentSpur.dblPitchDiameter / objParentSpur.Inch * objThisSpur.Inch / objThisSpur.dblPitchDiameter)

                                    Else
                                        Me.sngMateCompensateAngle = sngThisMateAngle * (Math.PI / 180) - objParentAssyPosition.sngMateCompensateAngle * (objParentSpur.dblPitchDiameter / objParentSpur.Inch * objThisSpur.Inch / objThisSpur.dblPitchDiameter)
                                    End If
                                Else
                                    sngThisMateAngle = sngThisMateAngle + sngOverRidePlanetSunOrientation

                                    ' For an external pair, the half-tooth shift is added when
                                    ' this part has an even tooth count. Example: N=24 adds 7.5°.
                                    If Formulas.IsEven(objThisSpur.intNumberOfTeeth) Then
                                        sngThisMateAngle = sngThisMateAngle + (Math.PI / objThisSpur.intNumberOfTeeth) / (Math.PI / 180)
                                    End If

                                    If objThisSpur.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                        Me.sngMateCompensateAngle = sngThisMateAngle * (Math.PI / 180) - objParentAssyPosition.sngMateCompensateAngle * (objParentSpur.dblPitchDiameter / objParentSpur.Inch * objThisSpur.Inch / objThisSpur.dblPitchDiameter)

                                    Else
                                        Me.sngMateCompensateAngle = sngThisMateAngle * (Math.PI / 180) - objParentAssyPosition.sngMateCompensateAngle * (objParentSpur.dblPitchDiameter / objParentSpur.Inch * objThisSpur.Inch / objThisSpur.dblPitchDiameter)
                                    End If
                                End If
                            End If
                            ' Returns the field the branch above has just written through the
                            ' setter.
                            Return Me.m_sngMateCompensateAngle
                        Else
                            Me.sngMateCompensateAngle = objParentAssyPosition.sngMateCompensateAngle

                        End If
                    ElseIf TypeOf objParentComponent Is WormGearSet And TypeOf objThis Is Spur Then
                        If Me.intMateType = MateType.Gear Then

                            ' A spur on a worm set gets only half a tooth, π/N, and ignores the
                            ' parent's compensation. Example: N=30 gives about 0.1047.
                            Return Math.PI / objThis.intNumberOfTeeth

                        End If

                    ElseIf TypeOf objParentComponent Is Bevel And TypeOf objThis Is Bevel Then
                        Dim objParentBevel = CType(objParentComponent, Bevel)
                        Dim objThisBevel = CType(objThis, Bevel)

                        If Me.intMateType = MateType.Gear Then
                            ' For bevels, an even tooth count uses half a tooth π/N and an odd
                            ' count a full tooth 2π/N. The parent's compensation is scaled by
                            ' -Nparent/Nthis, so the two gears turn opposite ways at the tooth
                            ' ratio. Example: 20 on 40 with even teeth gives π/40 - 0.5·parent.
                            Dim sngHalfArcAngle As Double = Math.PI / objThisBevel.intNumberOfTeeth
                            If Formulas.IsEven(objThisBevel.intNumberOfTeeth) Then
                                sngHalfArcAngle = Math.PI / objThisBevel.intNumberOfTeeth
                            Else
                                sngHalfArcAngle = Math.PI / objThisBevel.intNumberOfTeeth + Math.PI / objThisBevel.intNumberOfTeeth
                            End If

                            Me.sngMateCompensateAngle = sngHalfArcAngle + objParentAssyPosition.sngMateCompensateAngle * (-objParentBevel.intNumberOfTeeth / objThisBevel.intNumberOfTeeth)
                        End If

                        Return Me.m_sngMateCompensateAngle
                    ElseIf TypeOf objParentComponent Is Elliptical And TypeOf objThis Is Elliptical Then
                        Dim objParentEllipse = CType(objParentComponent, Elliptical)
                        Dim objThisEllipse = CType(objThis, Elliptical)

                        ' An elliptical gear mate returns the negated result of
                        ' GetMateEllipticalAngle_deg applied to the parent's compensation. It is
                        ' not stored.
                        If Me.intMateType = MateType.Gear Then
                            'mirror image
                            Return -Me.GetMateEllipticalAngle_deg(objParentAssyPosition.sngMateCompensateAngle)
                        End If

                        Return Me.m_sngMateCompensateAngle
                    End If
                ElseIf Me.intMateType = MateType.Belt_or_Chain Then
                    ' The parent's compensation is scaled by the tooth ratio, and Visual Basic's /
                    ' divides in floating point, so 12 on 24 gives 0.5. Half a tooth is added for
                    ' even counts. Example: stored + 0.5·parent + π/24.
                    Dim sngHalfArcCorrection As Single = 0
                    If Formulas.IsEven(objThis.intNumberOfTeeth) Then
                        sngHalfArcCorrection = Math.PI / objThis.intNumberOfTeeth
                    End If
                    Return Me.m_sngMateCompensateAngle + objParentAssyPosition.sngMateCompensateAngle * (objParentComponent.intNumberOfTeeth / objThis.intNumberOfTeeth) + sngHalfArcCorrection
                ElseIf Me.intMateType = MateType.Shaft Then
                    ' Splines copy the parent's value. Otherwise a parent value beyond ±99999 is
                    ' treated as 0, a face-gear parent has its sign flipped, and any other parent
                    ' is copied.
                    If TypeOf Me.objComponent Is SplineInternal Or TypeOf Me.objComponent Is SplineExternal Then
                        Return objParentAssyPosition.sngMateCompensateAngle
                    ElseIf objParentAssyPosition.sngMateCompensateAngle > 99999 Then
                        Return 0
                    ElseIf objParentAssyPosition.sngMateCompensateAngle < -99999 Then
                        Return 0
                    ElseIf TypeOf objParentAssyPosition.objComponent Is Spur Then
                        If CType(objParentAssyPosition.objComponent, Spur).External_Internal_Rack = Spur.ExternalInternalRack.Face Then
                            Return -objParentAssyPosition.sngMateCompensateAngle
                        Else

                            Return objParentAssyPosition.sngMateCompensateAngle
                        End If
                    Else
                        Return objParentAssyPosition.sngMateCompensateAngle
                    End If
                ElseIf Me.intMateType = MateType.Bore Then
                    ' A bore mate turns the opposite way to its parent. All remaining mate types
                    ' copy the parent's value, or give 0 when there is no parent.
                    If Not objParentAssyPosition Is Nothing Then
                        Return -objParentAssyPosition.sngMateCompensateAngle
                    Else
                        Return 0
                    End If
                Else
                    If Not objParentAssyPosition Is Nothing Then
                        Return objParentAssyPosition.sngMateCompensateAngle
                    Else
                        Return 0
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Single)
            Me.m_sngMateCompensateAngle = value
        End Set
    End Property

    ''' <summary>
    ''' Besides returning the mate type, reading this checks face-gear meshes. When this spur is a
    ''' gear mate with External_Internal_Rack 0 under a spur parent, it first clears the parent's
    ''' indexed text slot i.
    ''' </summary>
    <Browsable(False)> Public Property intMateType() As MateType
        Get
            Dim i As Short = 55

            If Me.Mate_Type = MateType.Gear AndAlso TypeOf Me.objComponent Is Spur Then 'Checks each assy position
                Dim objSpur = CType(Me.objComponent, Spur)
                If objSpur.External_Internal_Rack = 0 Then
                    If TypeOf Me.objComponentParent Is Spur Then
                        Dim objParentSpur = CType(Me.objComponentParent, Spur)
                        objParentSpur(i) = ""
                        ' For a face-gear parent, intFaceGearMateTeeth is overwritten from
                        ' DefaultGTX.objSpurGear2. If this spur's tooth count differs, the
                        ' parent's slot i receives a mismatch message. Every read can therefore
                        ' change the parent.
                        If objParentSpur.External_Internal_Rack = Spur.ExternalInternalRack.Face Then
                            'Replaces dummy number of teeth for face gear with the number of teeth from the gear
                            objParentSpur.intFaceGearMateTeeth = DefaultGTX.objSpurGear2.intNumberOfTeeth
                            If objSpur.intNumberOfTeeth <> objParentSpur.intFaceGearMateTeeth Then
                                objParentSpur(i) = "The number of teeth for the face gear mate does not match the number of teeth in the mating gear."
                            Else
                                objParentSpur(i) = ""

                            End If
                        End If
                    End If
                End If
            End If
            Return Me.m_intMateType
        End Get
        Set(ByVal value As MateType)
            Me.m_intMateType = value
        End Set
    End Property

    ''' <summary>
    ''' A 1-based ordinal among positions whose components share this component's strname, counting
    ''' only positions earlier in the collection. Example: two earlier matches give 3. A position
    ''' without a component returns 1.
    ''' </summary>
    <Browsable(False)> ReadOnly Property intInstance() As Int16
        Get
            'This will decide which instance of the mate component this is
            Dim intReturn As Short = 1
            For Each objAssyPosition As AssyPosition In Default1.objAssemblyGearTeq.colAssyPositions

                If objAssyPosition Is Me Then
                    'Leave out this instance, because it has already been counted
                    Exit For
                Else
                    If Not objAssyPosition.objComponent Is Nothing AndAlso Not Me.objComponent Is Nothing Then
                        If Me.objComponent.strname = objAssyPosition.objComponent.strname Then
                            intReturn += 1
                        End If
                    End If
                End If
            Next

            Return intReturn

        End Get
    End Property

    ''' <summary>
    ''' Scans the whole collection on every call, and the first name match wins, so duplicate names
    ''' resolve to the earliest position. Each recursive getter above pays for this scan at every
    ''' level.
    ''' </summary>
    <Browsable(False)> ReadOnly Property objParentAssyPosition() As AssyPosition
        Get
            'Find the objAssyPosition of the parent
            For Each objAssyPosition As AssyPosition In Default1.objAssemblyGearTeq.colAssyPositions
                If Me.strMate = objAssyPosition.strName Then
                    Return objAssyPosition
                End If
            Next
            Return Nothing
        End Get
    End Property

    <Browsable(False)> Public Property strMate() As String
        Get
            Return m_strMate
        End Get
        Set(ByVal value As String)
            ' A position cannot be set to name itself as parent. If it could, the recursive
            ' getters above would call themselves without end.
            If value = strName Then
                'ignore setting if the two match
            Else
                m_strMate = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gives the sum of both addendum-modification coefficients only when this part and its parent
    ''' are both spurs, and 0 in every other case, including when there is no parent.
    ''' </summary>
    <Browsable(False)> ReadOnly Property dblSumofAddModCoefs() As Double
        Get
            Dim objParent = Me.objParentAssyPosition

            If TypeOf Me.objComponent Is Spur AndAlso Not objParent Is Nothing Then
                If TypeOf objParent.objComponent Is Spur Then
                    Dim objThis = CType(Me.objComponent, Spur)
                    Dim objSpur = CType(objParent.objComponent, Spur)
                    Return objThis.dblAddModCoef + objSpur.dblAddModCoef

                End If
            End If
            Return 0
        End Get
    End Property

End Class
