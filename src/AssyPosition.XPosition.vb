' Works out the derived RPM and X coordinate of a position in a gear assembly chain, plus setters
' that store the inputs. Each getter walks up through objParentAssyPosition and recurses into the
' parent's dblRPM or dblX until it reaches a position with no parent or no parent component, where
' the stored m_ value is used. The result at each step depends on the component types of this
' position and its parent and on the mate type. The dblX setter turns an offset into a centre
' distance and mate angle for belt, chain and spur mates, pairing it with the current dblYdelta.
' dblXdelta converts between absolute X and offset from the parent through dblX.
Imports System.ComponentModel

Partial Public Class AssyPosition
    '****************************************************************************************

    <Browsable(False)>
    Public Property dblRPM() As Double
        '-----------------------------------------------------------------------------------------------------------------
        ' Cannot think of a circumstance where an input RPM should be ignored.
        ' The objAssemblyGearTeq.PlanetMode that are receiving port events must be considered.
        ' Only post processing results look for errors that result because an input RPM was not considered.
        '-----------------------------------------------------------------------------------------------------------------
        Get
            ' Works out this position's RPM from the parent, so every read recurses up the chain
            ' to the root. objComponent2 is declared As Object, so its members such as
            ' intNumberOfTeeth are looked up at run time.
            Dim objComponent2 As Object
            Dim objParentAssyPosition As AssyPosition
            Dim objSpur As Spur
            Dim objWormSet As WormGearSet

            '----------------------------------------------------------------------------------------------------------------
            ' Return 0 if the component is not defined.
            '----------------------------------------------------------------------------------------------------------------
            If objComponent Is Nothing Then
                ' With no component the getter returns 0, even if m_dblRPM holds a value.
                Return 0
            Else
                '----------------------------------------------------------------------------
                ' This position has no parent position.
                '----------------------------------------------------------------------------
                objParentAssyPosition = Me.objParentAssyPosition
                If objParentAssyPosition Is Nothing Then
                    ' With no parent this is the start of the chain, and the stored input RPM is
                    ' returned. This is also where the recursion through parent dblRPM calls
                    ' stops.
                    Return m_dblRPM
                Else
                    ' The parent's component decides which ratio applies below. If the parent has
                    ' no component, the stored RPM is used as well.
                    objComponent2 = objParentAssyPosition.objComponent
                    '-----------------------------------------------------------------------
                    ' This position has a parent but the parent component is not defined.
                    '-----------------------------------------------------------------------
                    If objComponent2 Is Nothing Then
                        ' Assume it is the first component.
                        Return m_dblRPM
                    Else
                        '---------------------------------------------------------------------------
                        ' Reference the parent objects.
                        '---------------------------------------------------------------------------

                        If TypeOf objComponent Is Spur Or _
                                TypeOf objComponent Is PlanetCarrier Then
                            '----------------------------------------------------------------------
                            ' This refers to the results of the turns ratio calculation.
                            ' According to the objAssemblyGearTeq mode return the correct value.
                            '----------------------------------------------------------------------
                            If Me.GearType = Spur.GearType.Planet_Carrier_Driver Then

                                ' A planet carrier driver gets its RPM from the assembly-wide
                                ' PlanetMode and not from its parent. Every case in this Select
                                ' returns, so the spur rules after End Select are only reached for
                                ' other gear types.
                                Select Case objAssemblyGearTeq.PlanetMode

                                    Case Options.PlanetMode.Figure_3, _
                                            Options.PlanetMode.Figure_4

                                        Return m_dblRPM

                                    Case Options.PlanetMode.Figure_1

                                        Return m_dblRPM

                                    Case Options.PlanetMode.Figure_2

                                        Return m_dblRPM

                                    Case Options.PlanetMode.Figure_5

                                        Return m_dblRPM

                                    Case Options.PlanetMode.Figure_6

                                        Return m_dblRPM

                                    Case Options.PlanetMode.Figure_7
                                        objSpur = objAssemblyGearTeq.apSun.objComponent
                                        ' The stored carrier RPM is divided by the assembly planet
                                        ' ratio. For example 1000 with a ratio of 4 gives 250. The
                                        ' division is floating point, so a ratio of 0 yields
                                        ' infinity or NaN instead of an exception.
                                        Return m_dblRPM / objAssemblyGearTeq.dblPlanetRatio

                                    Case Options.PlanetMode.Figure_8

                                        Return m_dblRPM / objAssemblyGearTeq.dblPlanetRatio

                                    Case Options.PlanetMode.Figure_9

                                        Return m_dblRPM

                                    Case Options.PlanetMode.Figure_10
                                        Try
                                            ' Figure_10 uses the sun position's derived RPM in
                                            ' place of this position's stored value, so the result
                                            ' follows the sun's own chain.
                                            Return objAssemblyGearTeq.apSun.dblRPM / objAssemblyGearTeq.dblPlanetRatio
                                        Catch
                                        End Try
                                        ' Any exception raised while reading the sun position or
                                        ' the ratio is swallowed, and 0 is returned.
                                        Return 0

                                    Case Options.PlanetMode.Figure_11

                                        Return m_dblRPM / objAssemblyGearTeq.dblPlanetRatio

                                    Case Options.PlanetMode.Figure_12

                                        Return m_dblRPM

                                    Case Options.PlanetMode.Figure_30

                                        Return m_dblRPM

                                    Case Options.PlanetMode.None
                                        '-----------------------------------------------------------------
                                        ' If there is a parent and planet mode has not been selected then
                                        ' reference the equation Nin / cog(Nin) * RPM(In)
                                        '-----------------------------------------------------------------
                                        If TypeOf objComponent2 Is Spur Then
                                            If Me.Mate_Type = MateType.Gear Then
                                                ' Gear mesh speed ratio is parent teeth over own
                                                ' teeth times the parent RPM. For example a 20-tooth
                                                ' parent at 100 RPM driving 40 teeth gives 50. The /
                                                ' operator yields a Double, so integer tooth counts
                                                ' are not truncated.
                                                Return objComponent2.intNumberOfTeeth / objComponent.intnumberofteeth * objParentAssyPosition.dblRPM
                                            Else
                                                ' Mate types other than Gear, such as a shared
                                                ' shaft, turn at the parent's speed.
                                                Return objParentAssyPosition.dblRPM
                                            End If
                                        Else
                                            ' A non-spur parent gives no tooth ratio to use, so
                                            ' the stored RPM stands.
                                            Return m_dblRPM
                                        End If

                                    Case Else

                                        Return m_dblRPM

                                End Select
                            End If
                            ' Spur and planet carrier positions that are not the carrier driver
                            ' follow the same tooth ratio rule as mode None above.
                            If TypeOf objComponent2 Is Spur Then

                                If Me.Mate_Type = MateType.Gear Then
                                    Return objComponent2.intNumberOfTeeth / objComponent.intnumberofteeth * objParentAssyPosition.dblRPM
                                Else
                                    Return objParentAssyPosition.dblRPM
                                End If
                            Else
                                Return m_dblRPM
                            End If
                        End If


                        ' Bevels use the tooth ratio only when the parent is also a bevel. A bevel
                        ' under a different parent type falls back to the stored RPM.
                        If TypeOf objComponent Is Bevel Then

                            If TypeOf objComponent2 Is Bevel Then
                                If Me.Mate_Type = MateType.Gear Then
                                    Return objComponent2.intNumberOfTeeth / objComponent.intnumberofteeth * objParentAssyPosition.dblRPM
                                Else
                                    Return objParentAssyPosition.dblRPM
                                End If
                            Else
                                Return m_dblRPM
                            End If
                        End If

                        ' Unlike bevels, a sprocket whose parent is not a sprocket takes the
                        ' parent's RPM and not the stored one.
                        If TypeOf objComponent Is Sprocket Then
                            If TypeOf objComponent2 Is Sprocket Then
                                If Me.Mate_Type = MateType.Belt_or_Chain Then
                                    ' Chain drive ratio is parent teeth over own teeth. For
                                    ' example a 15-tooth parent sprocket at 300 RPM driving 45
                                    ' teeth gives 100.
                                    Return objParentAssyPosition.dblRPM * objComponent2.intNumberofTeeth / objComponent.intNumberofTeeth
                                Else
                                    Return objParentAssyPosition.dblRPM
                                End If
                            Else
                                Return objParentAssyPosition.dblRPM
                            End If
                        End If


                        If TypeOf objComponent Is GearBelt Then

                            If TypeOf objComponent2 Is GearBelt Then
                                If Me.Mate_Type = MateType.Belt_or_Chain Then
                                    ' Toothed belts use the same tooth ratio as sprockets, but
                                    ' only when the parent is also a GearBelt.
                                    Return objParentAssyPosition.dblRPM * objComponent2.intNumberofTeeth / objComponent.intNumberofTeeth
                                Else
                                    Return objParentAssyPosition.dblRPM
                                End If
                            Else
                                Return objParentAssyPosition.dblRPM
                            End If
                        End If


                        If TypeOf objComponent Is BeltPulley Then

                            If TypeOf objComponent2 Is BeltPulley Then
                                If Me.Mate_Type = MateType.Belt_or_Chain Then
                                    ' Vee-belt pulleys use pitch diameters in place of tooth
                                    ' counts. For example a 2-unit pulley at 600 RPM driving a
                                    ' 4-unit pulley gives 300.
                                    Return objParentAssyPosition.dblRPM * objComponent2.dblPitchDiameter / objComponent.dblPitchDiameter
                                Else
                                    Return objParentAssyPosition.dblRPM
                                End If
                            Else
                                Return objParentAssyPosition.dblRPM
                            End If
                        End If
                        If TypeOf objComponent Is SplineInternal Then
                            ' Splines always turn with the parent, whatever the mate type.
                            Return objParentAssyPosition.dblRPM
                        End If
                        If TypeOf objComponent Is SplineExternal Then
                            Return objParentAssyPosition.dblRPM
                        End If

                        objWormSet = TryCast(objComponent, WormGearSet)

                    End If
                End If
            End If
            '----------------------------------------------------------------------------------------
            ' Return the value of m_dblRPM under all conditions not desired.
            '----------------------------------------------------------------------------------------
            Return m_dblRPM
        End Get
        Set(ByVal value As Double)
            ' Only the raw input is stored. The getter returns it only at the root, in certain
            ' planet modes and in the fallback cases.
            m_dblRPM = value
        End Set
    End Property

    '****************************************************************************************

    <Browsable(False)>
    Public Property blnXYLocked() As Boolean
        Get
            ' When true, the dblX getter returns the stored m_dblX straight away and skips all
            ' derived placement.
            Return m_blnXYLocked
        End Get
        Set(ByVal value As Boolean)
            ' Locking changes only what the dblX getter reports, and m_dblX itself is left as it
            ' is.
            m_blnXYLocked = value
        End Set
    End Property

    '****************************************************************************************

    <Browsable(False)>
    Public Property dblX() As Double
        '--------------------------------------------------------------------------
        ' Centerdistaces are assigned in the Set by the Me.intMateType.
        '--------------------------------------------------------------------------
        Get
            ' Works out X from the parent's X plus a centre distance projected on sngMateAngle,
            ' with the angle taken in degrees and converted to radians. Parent X is read through
            ' its own dblX getter, so the calculation recurses up the chain.
            Dim objParentAssyPosition As AssyPosition
            Dim objParentComponent As Object
            Dim objElliptical2 As Elliptical
            '-----------------------------------------------------------------------------------------------------------
            ' Ring gear and Planet Carrier are always at 0,0 .
            ' Most may look confused here; however compare with Module ReadAssemblyGearteqInputFile CASE "ASSY_GEAR_COMP".
            '-----------------------------------------------------------------------------------------------------------

            If Not Me.blnXYLocked Then
                ' Unlocked sun, ring and carrier positions are pinned to X = 0, ahead of all other
                ' rules. A locked position returns its stored value even for these types.
                If Me.GearType = Spur.GearType.Ring_Gear_Driver Or _
                    Me.GearType = Spur.GearType.Ring_Gear_Fixed Or _
                    Me.GearType = Spur.GearType.Ring_Gear_Follower Or _
                    Me.GearType = Spur.GearType.Planet_Carrier_Driver Or _
                    Me.GearType = Spur.GearType.Sun_Driver Or _
                    Me.GearType = Spur.GearType.Sun_Fixed Or _
                    Me.GearType = Spur.GearType.Sun_Follower Or _
                    Me.GearType = Spur.GearType.Planet_Carrier_Follower Then
                    Return 0
                End If
            Else
                Return m_dblX
            End If

            '------------------------------------------------------------------------------------------------------------------------------
            ' Test to see if the component object is defined.
            '------------------------------------------------------------------------------------------------------------------------------
            If objComponent Is Nothing Then
                ' A position with no component has X = 0.
                Return 0
            Else
                '--------------------------------------------------------------------------------------------------------------------------
                ' See if a previous AssyPosition exists.
                '--------------------------------------------------------------------------------------------------------------------------
                objParentAssyPosition = Me.objParentAssyPosition
                ' A missing parent and a parent with no component are treated the same way. Both
                ' reach the Else at the bottom and return the stored m_dblX.
                If objParentAssyPosition Is Nothing Then
                    objParentComponent = Nothing
                Else
                    objParentComponent = objParentAssyPosition.objComponent
                End If
                '----------------------------------------------------------------------------------------------------------------------------
                ' This component has a parent component.  Is it a spur???
                '----------------------------------------------------------------------------------------------------------------------------
                If objParentComponent IsNot Nothing Then
                    '------------------------------------------------------------------------------------------------------------------------
                    ' The parent component is a spur gear.
                    '------------------------------------------------------------------------------------------------------------------------
                    If TypeOf objParentComponent Is Spur Then
                        ' With a spur parent every path returns. A spur parent with any mate type
                        ' other than Gear falls to the parent's X further down.
                        If Me.intMateType = MateType.Gear Then
                            '----------------------------------------------------------------------------------------------------------------
                            ' Is the component new a spur??
                            '----------------------------------------------------------------------------------------------------------------

                            If Not TypeOf objComponent Is Spur Then
                                ' A non-spur component meshed to a spur shares the parent's X.
                                Return objParentAssyPosition.dblX
                            End If


                            ' A rack meshed with a rack gets X = 0 here.
                            If objParentComponent.External_Internal_Rack = Spur.ExternalInternalRack.Rack _
                                And objComponent.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                                ' There must be two X values for a rack.
                                Return 0
                            Else
                                If objComponent.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                                    '------------------------------------------------------------------------------------------------
                                    ' Mating a rack onto a radial gear; the result is the parent.dblX minus the rack tooth offset.
                                    ' Me.Y is the mating Y distance between the rack face and the mating radial gear.
                                    ' Me.dblX is the X distance
                                    '------------------------------------------------------------------------------------------------
                                    Return dblCenterDistanceActual * Math.Cos(sngMateAngle * (Math.PI / 180)) + _
                                            objParentAssyPosition.dblX - intRackTeethOffset * objComponent.dblCirclePitch * Math.Sin(sngMateAngle * (Math.PI / 180))

                                Else
                                    If objParentComponent.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                                        ' A gear driven by a rack is placed on the opposite side,
                                        ' using the parent's angle plus 180. For example a parent
                                        ' angle of 0 and a centre distance of 3 give the parent X
                                        ' minus 3.
                                        Return dblCenterDistanceActual * Math.Cos((objParentAssyPosition.sngMateAngle + _
                                                                         180) * (Math.PI / 180)) + objParentAssyPosition.dblX
                                    Else
                                        If objParentComponent.External_Internal_Rack = Spur.ExternalInternalRack.Face Then
                                            ' A face parent gives half its pitch diameter plus
                                            ' half its face width, scaled from the parent's inch
                                            ' value to this component's. For example a diameter of
                                            ' 4 and a width of 1 give 2.5 when both inch values
                                            ' match. The parent's X is not added.
                                            Return (objParentComponent.dblpitchdiameter / 2 + objParentComponent.dblfacewidth / 2) / objParentComponent.inch * objComponent.inch

                                        Else
                                            ' In effect this is the centre distance times the
                                            ' cosine of the angle, plus the parent X scaled by
                                            ' this inch over the parent's inch. For example 0
                                            ' degrees, a centre distance of 3 and a parent X of 2
                                            ' with equal inch values give 5.
                                            Return CDbl(dblCenterDistanceActual * Math.Cos(sngMateAngle * (Math.PI / 180)) / objComponent.inch + objParentAssyPosition.dblX / objParentComponent.inch) * objComponent.inch
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' A spur parent with a non-gear mate, for example a shaft, shares the
                        ' parent's X.
                        Return objParentAssyPosition.dblX
                    End If
                Else
                    ' With no parent component, the stored m_dblX is the absolute X.
                    Return m_dblX
                End If
                '---------------------------------------------------------------------------------------------------------------------------------
                ' This component is a bevel gear type.
                '---------------------------------------------------------------------------------------------------------------------------------
                If TypeOf objParentComponent Is Bevel Then
                    ' The remaining checks are reached only when there is a parent component that
                    ' is not a spur. A bevel child on a bevel parent shares the parent's X for
                    ' both shaft and gear mates, so no offset applies.
                    If Me.intMateType = MateType.Shaft Then
                        Return objParentAssyPosition.dblX
                    Else
                        If Me.intMateType = MateType.Gear Then
                            Return objParentAssyPosition.dblX

                        Else
                            Return Me.m_dblX
                        End If
                    End If
                End If


                If TypeOf objParentComponent Is Sprocket Then
                    If Me.intMateType = MateType.Belt_or_Chain Then
                        ' Chain mates place the sprocket at the chain centre distance along the
                        ' mate angle from the parent. For example 5 at 90 degrees leaves X equal
                        ' to the parent's X.
                        Return dblCenterDistanceChain * Math.Cos(sngMateAngle * (Math.PI / 180)) + objParentAssyPosition.dblX
                    Else

                        If Me.intMateType = MateType.Shaft Then
                            Return objParentAssyPosition.dblX
                        Else
                            Return Me.m_dblX
                        End If


                    End If
                End If


                If TypeOf objParentComponent Is BeltPulley Then
                    If Me.intMateType = MateType.Belt_or_Chain Then
                        ' Vee belts use dblCenterDistanceVeeBelt in the same projection.
                        Return dblCenterDistanceVeeBelt * Math.Cos(sngMateAngle * (Math.PI / 180)) + objParentAssyPosition.dblX
                    Else

                        If Me.intMateType = MateType.Shaft Then
                            Return objParentAssyPosition.dblX
                        Else
                            Return Me.m_dblX
                        End If
                    End If

                End If


                If TypeOf objParentComponent Is GearBelt Then


                    If Me.intMateType = MateType.Belt_or_Chain Then
                        ' Toothed belts use dblCenterDistanceGearBelt. Each belt kind has its own
                        ' centre distance field, which the setter fills according to the component
                        ' type.
                        Return dblCenterDistanceGearBelt * Math.Cos(sngMateAngle * (Math.PI / 180)) + objParentAssyPosition.dblX
                    Else

                        If Me.intMateType = MateType.Shaft Then
                            Return objParentAssyPosition.dblX
                        Else
                            Return Me.m_dblX
                        End If

                    End If

                End If
                '---------------------------------------------------------------------------------------------------------------------------------------------------------
                ' Spline mates can only be made on a shaft.
                '---------------------------------------------------------------------------------------------------------------------------------------------------------
                If TypeOf objComponent Is SplineInternal Then

                    ' Spline checks test this component, not the parent, and are reached only when
                    ' the parent type matched none of the checks above.
                    If Me.intMateType = MateType.Shaft Then

                        Return objParentAssyPosition.dblX

                    Else
                        Return Me.m_dblX
                    End If

                End If


                If TypeOf objComponent Is SplineExternal Then

                    If Me.intMateType = MateType.Shaft Then

                        Return objParentAssyPosition.dblX

                    Else

                        Return Me.m_dblX

                    End If

                End If


                ' Worm and cycloidal parents always pass their X to the child, whatever the mate
                ' type.
                If TypeOf objParentComponent Is WormGearSet Then

                    Return objParentAssyPosition.dblX

                End If


                If TypeOf objParentComponent Is CycloidalSet Then

                    Return objParentAssyPosition.dblX

                End If


                If TypeOf objParentComponent Is Elliptical Then

                    If Me.intMateType = MateType.Gear Then
                        ' An elliptical gear mate with a non-elliptical child gives 0.
                        If Not TypeOf objComponent Is Elliptical Then
                            Return 0
                        End If

                        objElliptical2 = objComponent
                        ' The elliptical child sits at the parent X plus its own dblA plus the
                        ' parent's dblB.
                        Return objParentAssyPosition.dblX + objElliptical2.dblA + objParentComponent.dblB
                    Else
                        Return Me.m_dblX
                    End If
                End If
            End If
            ' Any combination not handled above, such as an unlisted parent type, gives 0.
            Return 0

        End Get
        Set(ByVal value As Double)
            ' Setting X stores different data depending on the mate type. Belt and chain mates
            ' store a centre distance and angle, spur gear mates store a centre distance, and
            ' other mates store m_dblX.
            Dim sngAdjustment As Single
            Dim sngY As Double

            '-----------------------------------------------------------------------------
            ' Axial assembly mate control.
            ' Y0-Yn  X0-Xn
            '-----------------------------------------------------------------------------
            If Me.intMateType = MateType.Belt_or_Chain Then

                Dim x As Double
                Dim y As Double


                ' The value is treated as an X offset from the parent and paired with whatever
                ' dblYdelta holds at the time of this call. Y should therefore be in place before
                ' X is set.
                x = value
                y = Me.dblYdelta
                sngAdjustment = 0.0
                ' Atan only returns angles between -90 and 90, so an offset is added to cover all
                ' four quadrants. For example x = -3 and y = 4 give -53.13 + 180 = 126.87. x = 3
                ' and y = -4 give -53.13 + 360 = 306.87.
                If x < 0 And y >= 0 Then
                    sngAdjustment = 180

                ElseIf x < 0 And y < 0 Then
                    sngAdjustment = 180

                ElseIf x > 0 And y < 0 Then
                    sngAdjustment = 360
                End If

                If TypeOf objComponent Is Sprocket Then
                    ' The offset is stored as its length. For example x = 3 and y = 4 give a chain
                    ' centre distance of 5, which the getter projects back with the cosine.
                    Me.dblCenterDistanceChain = Math.Sqrt(x ^ 2 + y ^ 2)

                ElseIf TypeOf objComponent Is BeltPulley Then
                    Me.dblCenterDistanceVeeBelt = Math.Sqrt(x ^ 2 + y ^ 2)

                ElseIf TypeOf objComponent Is GearBelt Then
                    Me.dblCenterDistanceGearBelt = Math.Sqrt(x ^ 2 + y ^ 2)

                ElseIf Not TypeOf objComponent Is Sprocket Then
                    Dim objSprocket1 As Sprocket

                    objSprocket1 = TryCast(objComponent, Sprocket)
                End If

                ' An offset of 0 sets the angle to 90 or 270 by the sign of y, or 0 when y
                ' is 0, instead of dividing y by 0.
                If value = 0 And y > 0 Then
                    Me.sngMateAngle = 90.0
                ElseIf value = 0 And y < 0 Then
                    Me.sngMateAngle = 270.0
                ElseIf value = 0 Then
                    Me.sngMateAngle = 0.0
                Else
                    ' Atan of y/x is converted from radians to degrees, then the quadrant offset
                    ' is applied. For example x = -3 and y = -4 give 53.13 + 180 = 233.13.
                    Me.sngMateAngle = Math.Atan(y / x) / (Math.PI / 180) + sngAdjustment
                End If

                ' m_dblX is left unchanged for belt and chain mates, because their X is always
                ' derived in the getter.
                Exit Property
            Else

                '-----------------------------------------------------------------------------
                ' Radial gear (Spur) assembly mate control.
                ' No Angle property exists.
                '-----------------------------------------------------------------------------
                If Me.intMateType = MateType.Gear Then
                    '-------------------------------------------------------------------------
                    ' Handle the spur gear to spur gear case.  Mate along the radius.
                    '-------------------------------------------------------------------------
                    sngY = Me.dblYdelta
                    ' Like the belt branch, this pairs the value with dblYdelta, but it leaves
                    ' sngMateAngle unchanged. Example: value 6 and dblYdelta 8 store a spur centre
                    ' distance of 10. Any other component on a gear mate stores nothing, and
                    ' its X comes from the parent in the getter.
                    If TypeOf objComponent Is Spur Then

                        ' The spur centre distance is the length of the offset.
                        Me.dblCenterDistanceSpur = Math.Sqrt(value ^ 2 + sngY ^ 2)
                        Exit Property
                    Else

                        '--------------------------------------------------------------------------
                        ' For bevel-to-spur gear (or anything else) just mate to parent.dblX.
                        '--------------------------------------------------------------------------
                    End If

                Else

                    '-------------------------------------------------------------------------
                    ' Any location but a spur to a spur gear.
                    '-------------------------------------------------------------------------
                    m_dblX = value
                    ' Other mates store the value as given. dblXdelta adds the parent X first, so
                    ' m_dblX holds an absolute coordinate.
                    Exit Property
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' Converts between this position's absolute X and its offset from the parent, reading and
    ''' writing through dblX so all its placement rules apply. Browsable(False) keeps it out of
    ''' property grids.
    ''' </summary>
    <Browsable(False)>
    Public Property dblXdelta() As Double
        '-----------------------------------------------------------------------------------------------
        ' Return the X difference between this component X position and the parent X position.
        '-----------------------------------------------------------------------------------------------
        Get
            ' With no parent the delta is the absolute X. The setter adds the parent's X for
            ' mates other than belt and gear, whose dblX setter takes the value as an offset.
            Dim objAssyPosition As AssyPosition

            objAssyPosition = Me.objParentAssyPosition
            If objAssyPosition Is Nothing Then
                Return Me.dblX
            Else
                ' Both terms are derived X values, so each read recurses through the whole parent
                ' chain. For example a child at 12 under a parent at 10 gives 2.
                Return Me.dblX - objAssyPosition.dblX
            End If

        End Get
        Set(ByVal value As Double)
            Dim objParentAssyPosition As AssyPosition = Me.objParentAssyPosition
            If objParentAssyPosition IsNot Nothing AndAlso Me.intMateType <> MateType.Belt_or_Chain AndAlso Me.intMateType <> MateType.Gear Then
                ' For example a delta of 2 with the parent at 10 stores m_dblX = 12. Where the
                ' getter reads back m_dblX, the delta then reads 2 again.
                Me.dblX = value + objParentAssyPosition.dblX
            Else
                ' With no parent, the value is stored as given.
                Me.dblX = value
            End If
        End Set
    End Property

    '****************************************************************************************

End Class
