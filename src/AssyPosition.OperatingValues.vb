' Works out the running geometry and performance of a gear on an assembly position paired with its
' mating gear: center distance, working depth, working pressure angle, planet rotation and mesh
' efficiency. The calculated center distance finds its mate by the name in strMate, while working
' depth, the displayed working pressure angle and efficiency take the parent assembly position as
' the mate. The calculated distance feeds the actual distance, which feeds working depth and
' working pressure angle, and the working angle in turn feeds efficiency. Element 2 of
' colSpurExpCenterDist, read as a CheckBoxKC, switches between a locked center distance and the
' calculated distance plus a stored extension.
Imports System.Drawing.Drawing2D
Imports System.Math

Imports System.Drawing.Imaging
Imports GearTrax.My.Resources

Partial Public Class AssyPosition

    ''' <summary>
    ''' Recomputed on every read and returns 0 unless this component is a Spur meshing as a gear
    ''' with a Spur found by name; the null-conditional lookup gives Nothing for an unknown name, so
    ''' that case also falls to 0.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property dblCenterDistanceCalculated() As Double
        Get

            If TypeOf objComponent Is Spur AndAlso intMateType = MateType.Gear Then
                Dim objGear As Spur = objComponent
                Dim objMateGear = Formulas.GetAPbyName(strMate)?.objComponent
                If TypeOf objMateGear Is Spur Then
                    Dim rad_Ext_Pressure_Angle As Double = objGear.dblPressureAngle * Math.PI / 180
                    If objMateGear.External_Internal_Rack = Spur.ExternalInternalRack.External And objGear.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                        Dim objMateRack As Spur = objMateGear
                        ' Rack pair: the external gear's pitch radius N/(2P), scaled by its inch
                        ' factor, plus that gear's addendum modification; for example 20 teeth at
                        ' diametral pitch 10 give 1.0 before scaling.
                        dblCenterDistanceCalculated = objMateRack.intNumberOfTeeth / (2 * objMateRack.dblDiametralPitch) * objMateGear.inch + objMateRack.dblAddendumModification
                    ElseIf objGear.External_Internal_Rack = Spur.ExternalInternalRack.External And objMateGear.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                        Dim objRack = objGear
                        dblCenterDistanceCalculated = objRack.intNumberOfTeeth / (2 * objRack.dblDiametralPitch) * objMateGear.inch + objRack.dblAddendumModification
                    ElseIf objMateGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Or objGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then

                        'get getPinValue for each to determine center distance, use internal involute function for ring pressure angle
                        Dim dblExt_Pin_Thickness As Double, dblInt_Pin_Thickness As Double, intExt_NumberOfTeeth As Short, intInt_NumberOfTeeth As Short
                        ' Assigns the pin thickness and tooth count roles so that "Int" always
                        ' belongs to the internal gear, whichever side of the pair it is on.
                        If objMateGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then

                            If objGear.Gear_Standard = Spur.Standards.DIN_867 Then
                                ' DIN 867 reduces the thickness by the upper allowance, divided by
                                ' 1000 and 25.4 and by the cosine of a helical angle, then brought
                                ' back through the inch factor.
                                dblExt_Pin_Thickness = (objGear.dblToothThickness + objGear.dblBacklash - objGear.intDINUpperToothThicknessAllowance / 1000 / Cos(objMateGear.dblhelicalangle * Math.PI / 180) / 25.4 * objGear.Inch) / objGear.Inch
                                dblInt_Pin_Thickness = (objMateGear.dblToothThickness + objMateGear.dblBacklash - objMateGear.intDINUpperToothThicknessAllowance / 1000 / Cos(objGear.dblHelicalAngle * Math.PI / 180) / 25.4 * objMateGear.Inch) / objMateGear.inch
                            Else
                                dblExt_Pin_Thickness = (objGear.dblToothThickness + objGear.dblBacklash) / objGear.Inch
                                dblInt_Pin_Thickness = (objMateGear.dblToothThickness + objMateGear.dblBacklash) / objMateGear.inch
                            End If

                            intExt_NumberOfTeeth = objGear.intNumberOfTeeth
                            intInt_NumberOfTeeth = objMateGear.intNumberOfTeeth
                        Else
                            If objGear.Gear_Standard = Spur.Standards.DIN_867 Then
                                dblInt_Pin_Thickness = (objGear.dblToothThickness + objGear.dblBacklash - objGear.intDINUpperToothThicknessAllowance / 1000 / Cos(objMateGear.dblhelicalangle * Math.PI / 180) / 25.4 * objGear.Inch) / objGear.Inch
                                dblExt_Pin_Thickness = (objMateGear.dblToothThickness + objMateGear.dblBacklash - objMateGear.intDINUpperToothThicknessAllowance / 1000 / Cos(objGear.dblHelicalAngle * Math.PI / 180) / 25.4 * objMateGear.Inch) / objMateGear.inch
                            Else
                                dblInt_Pin_Thickness = (objGear.dblToothThickness + objGear.dblBacklash) / objGear.Inch
                                dblExt_Pin_Thickness = (objMateGear.dblToothThickness + objMateGear.dblBacklash) / objMateGear.inch
                            End If

                            intInt_NumberOfTeeth = objGear.intNumberOfTeeth
                            intExt_NumberOfTeeth = objMateGear.intNumberOfTeeth
                        End If

                        ' Replaces the angle set at the top of the getter with the mate's pressure
                        ' angle, which both meshing branches use.
                        rad_Ext_Pressure_Angle = objMateGear.dblPressureAngle * Math.PI / 180

                        ' Involute function inv φ = tan φ − φ; at 20° (0.349066 rad) this is
                        ' 0.363970 − 0.349066 = 0.014904.
                        Dim inv_Ext_Pressure_Angle As Double = Tan(rad_Ext_Pressure_Angle) - rad_Ext_Pressure_Angle
                        Dim inv_Int_Pressure_Angle As Double
                        ' Equal tooth counts would divide by zero in the formula below, so the
                        ' involute is set to 0 instead.
                        If intInt_NumberOfTeeth - intExt_NumberOfTeeth = 0 Then
                            inv_Int_Pressure_Angle = 0
                        Else
                            ' For an internal pair, extra thickness beyond π/P lowers the
                            ' operating involute; with P = 10 and thicknesses summing to exactly
                            ' π/10 the correction is 0, so the operating angle equals the nominal
                            ' one.
                            inv_Int_Pressure_Angle = inv_Ext_Pressure_Angle - (objMateGear.dblDiametralPitch * (dblInt_Pin_Thickness + dblExt_Pin_Thickness) - Math.PI) / (intInt_NumberOfTeeth - intExt_NumberOfTeeth)
                        End If

                        ' The result is used below as an angle in radians through Cos.
                        Dim rad_Int_Pressure_Angle As Double = Formulas.Involute(inv_Int_Pressure_Angle)
                        ' Standard internal center distance (Ni − Ne)/(2P); for 60 and 20 teeth at
                        ' P = 10 this is 2.0.
                        Dim dblHat As Double = (intInt_NumberOfTeeth - intExt_NumberOfTeeth) / (2 * objMateGear.dblDiametralPitch)
                        ' Scales the standard distance by cos φ / cos φ′, so with no thickness
                        ' correction it stays 2.0 before the inch factor.
                        dblCenterDistanceCalculated = Cos(objMateGear.dblPressureAngle * Math.PI / 180) / Cos(rad_Int_Pressure_Angle) * dblHat * objGear.inch
                    Else

                        ' External pair: same method as the internal branch, but using the sum of
                        ' tooth counts and the opposite sign of correction.
                        rad_Ext_Pressure_Angle = objMateGear.dblPressureAngle * Math.PI / 180

                        Dim inv_Ext_Pressure_Angle As Double = Tan(rad_Ext_Pressure_Angle) - rad_Ext_Pressure_Angle
                        Dim dblExt_Pin_Thickness As Double, dblInt_Pin_Thickness As Double
                        ' In this branch "Ext" is simply the mate and "Int" this gear; the two
                        ' thicknesses are only ever summed.
                        If objGear.Gear_Standard = Spur.Standards.DIN_867 Then
                            dblExt_Pin_Thickness = (objMateGear.dblToothThickness + objMateGear.dblBacklash - objMateGear.intDINUpperToothThicknessAllowance / 1000 / Cos(objMateGear.dblhelicalangle * Math.PI / 180) / 25.4 * objMateGear.Inch) / objMateGear.inch
                            dblInt_Pin_Thickness = (objGear.dblToothThickness + objGear.dblBacklash - objGear.intDINUpperToothThicknessAllowance / 1000 / Cos(objGear.dblHelicalAngle * Math.PI / 180) / 25.4 * objGear.Inch) / objGear.Inch
                        Else
                            dblExt_Pin_Thickness = (objMateGear.dblToothThickness + objMateGear.dblBacklash) / objMateGear.inch
                            dblInt_Pin_Thickness = (objGear.dblToothThickness + objGear.dblBacklash) / objGear.Inch
                        End If

                        ' Thickness beyond π/P raises the operating involute, which spreads the
                        ' gears apart.
                        Dim inv_Int_Pressure_Angle As Double = inv_Ext_Pressure_Angle + (objGear.dblDiametralPitch * (dblExt_Pin_Thickness + dblInt_Pin_Thickness) - Math.PI) / (objMateGear.intNumberOfTeeth + objGear.intNumberOfTeeth)

                        ' Despite its name this Double holds the standard center distance (N1 +
                        ' N2)/(2P); for 20 and 40 teeth at P = 10 it is 3.0.
                        Dim intSumOfTeeth As Double = (objMateGear.intNumberOfTeeth + objGear.intNumberOfTeeth) / (2 * objGear.dblDiametralPitch)
                        Dim rad_Int_Pressure_Angle As Double = Formulas.Involute(inv_Int_Pressure_Angle)

                        'Internal involute function requires knowing the pin thickness values.
                        'Can those values be based on the same number of teeth as the mating gear so the measurement goes between the same two teeth needed to capture the external gear?

                        'Based on page 4-42
                        'Δ Cc = [Cos Φ / [Cos Φ΄Np inv Φ΄ - inv Φ΄Ng )]] * Σt
                        'I = sum of teeth=2*hat*DP

                        'inv Φ΄= (π(dP1+dP2)/N where dP are external diametral pitch and N is sum of teeth.
                        dblCenterDistanceCalculated = Cos(objGear.dblPressureAngle * Math.PI / 180) / Cos(rad_Int_Pressure_Angle) * intSumOfTeeth * objGear.inch
                    End If
                Else
                    dblCenterDistanceCalculated = 0
                End If
            Else
                dblCenterDistanceCalculated = 0
            End If
        End Get

        Set(value As Double)
            m_dblCenterDistanceSpur = value
        End Set
    End Property


    ''' <summary>
    ''' In locked mode the extension is derived as the locked distance minus dblCenterDistanceSpur.
    ''' Otherwise it is the stored field, and the setter writes that field in both modes.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property dblCenterDistanceExtension As Double
        Get
            ' Count is tested first so element 2 is only read when the collection holds more than
            ' one entry.
            If colSpurExpCenterDist.Count > 1 AndAlso CType(colSpurExpCenterDist(2), CheckBoxKC).Checked Then
                dblCenterDistanceExtension = m_dblCenterDistanceLocked - dblCenterDistanceSpur

            Else
                dblCenterDistanceExtension = m_dblCenterDistanceExtension
            End If
        End Get
        Set(value As Double)
            m_dblCenterDistanceExtension = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the locked value when locked, otherwise calculated plus extension. The setter
    ''' inverts this, so with a calculated distance of 3.0, setting 3.05 stores an extension of 0.05
    ''' and a read returns 3.05.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property dblCenterDistanceActual As Double
        Get
            If colSpurExpCenterDist.Count > 1 Then
                If CType(colSpurExpCenterDist(2), CheckBoxKC).Checked Then
                    dblCenterDistanceActual = m_dblCenterDistanceLocked
                Else
                    dblCenterDistanceActual = dblCenterDistanceCalculated + m_dblCenterDistanceExtension
                End If
            Else
                dblCenterDistanceActual = dblCenterDistanceCalculated + m_dblCenterDistanceExtension
            End If
        End Get
        Set(value As Double)

            If colSpurExpCenterDist.Count > 1 AndAlso CType(colSpurExpCenterDist(2), CheckBoxKC).Checked Then
                'Locked
                m_dblCenterDistanceLocked = value
            Else
                ' Back-solves the extension against the freshly recomputed calculated distance.
                dblCenterDistanceExtension = value - dblCenterDistanceCalculated
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Spur"),
    System.ComponentModel.Description(""),
    OrderedPropertyGrid.PropertyOrder(222)>
    Public ReadOnly Property Gear_Type As Spur.GearType
        Get
            Return GearType
        End Get
    End Property

    <System.ComponentModel.Category("Spur"),
    System.ComponentModel.Description("Working Depth is the length of the tooth that engages the mating gear."),
    OrderedPropertyGrid.PropertyOrder(221)>
    Public ReadOnly Property Working_Depth As String
        Get
            ' Formats the depth with the position's decimal pattern and length unit suffix.
            Return Format(dblWorkingDepth(intInstance), strDecimals & LengthUnits)
        End Get
    End Property

    ''' <summary>
    ''' Uses the parent assembly position's Spur as the mate. The parent null test sits left of
    ''' AndAlso, so the parent's component is not read without a parent. When the mate type is not
    ''' Gear, no value is assigned and the Double default 0 comes back.
    ''' </summary>
    ReadOnly Property dblWorkingDepth(myInstance As Int16) As Double
        Get
            Dim objParentAP As AssyPosition = objParentAssyPosition
            If Not objParentAP Is Nothing And TypeOf objComponent Is Spur _
            AndAlso TypeOf objParentAP.objComponent Is Spur Then
                Dim objGear As Spur = CType(objComponent, Spur)
                Dim objMateGear As Spur = CType(DirectCast(objParentAP, AssyPosition).objComponent, Spur)

                'Widen for mating gears or 
                'Just like widening a shaft, the amount of working depth reduced depends only on the difference in the center distance and the tip diameters
                If intMateType = MateType.Gear Then
                    If objGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                        ' Internal gear: CD + external tip radius − internal tip (minor) radius;
                        ' CD 2.0, external major 2.2 and internal minor 5.8 give 2.0 + 1.1 − 2.9 =
                        ' 0.2.
                        dblWorkingDepth = dblCenterDistanceActual + objMateGear.dblMajorDiameter / 2 - objGear.dblMinorDiameter / 2
                    ElseIf objMateGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                        dblWorkingDepth = dblCenterDistanceActual + objGear.dblMajorDiameter / 2 - objMateGear.dblMinorDiameter / 2
                    ElseIf objMateGear.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                        ' Rack case: twice the amount the external tip radius exceeds the center
                        ' distance.
                        dblWorkingDepth = (objGear.dblMajorDiameter / 2 - dblCenterDistanceActual) * 2 'optional subtract dblDedendumModification
                    ElseIf objGear.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                        dblWorkingDepth = (objMateGear.dblMajorDiameter / 2 - dblCenterDistanceActual) * 2 'optional subtract dblDedendumModification
                    Else
                        ' External pair: sum of tip radii minus center distance; majors 2.2 and
                        ' 4.2 at CD 3.0 give 3.2 − 3.0 = 0.2.
                        dblWorkingDepth = (objGear.dblMajorDiameter + objMateGear.dblMajorDiameter) / 2 - dblCenterDistanceActual
                    End If
                End If
            Else
                dblWorkingDepth = 0
            End If

        End Get
    End Property

    ''' <summary>
    ''' Returns degrees, or 0 when either position is missing, either component is not a Spur, or
    ''' the first position is not a gear mate.
    ''' </summary>
    ReadOnly Property dblWorkingPressureAngle(myAP1 As AssyPosition, myAP2 As AssyPosition) As Double
        Get

            Dim myGear As Spur
            Dim myMateGear As Spur
            If myAP1 Is Nothing Or myAP2 Is Nothing Then
                dblWorkingPressureAngle = 0
                Exit Property
            ElseIf TypeOf myAP1.objComponent Is Spur And TypeOf myAP2.objComponent Is Spur Then
            Else
                dblWorkingPressureAngle = 0
                Exit Property
            End If

            myGear = CType(myAP1.objComponent, Spur)
            myMateGear = CType(myAP2.objComponent, Spur)


            If myAP1.intMateType = MateType.Gear Then

                ' Exact floating-point comparison with the standard distance (sum of pitch
                ' diameters / 2); only an exact match returns the nominal angle directly.
                If myAP1.dblCenterDistanceActual / myGear.Inch = (myGear.dblPitchDiameter / myGear.Inch + myMateGear.dblPitchDiameter / myMateGear.Inch) / 2 Then
                    'theoretical CD so working pressure angle is the same as pressure angle
                    dblWorkingPressureAngle = myGear.dblPressureAngle
                    Exit Property
                Else

                    ' Errors raised in the division formulas below are skipped rather than thrown.
                    On Error Resume Next

                    If myGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                        ' Simplifies to cos φ′ = (db_int − db_ext)/(2·CD), the base-circle
                        ' relation for an internal pair.
                        dblWorkingPressureAngle = myGear.dblBaseDiameter / 2 / myGear.Inch / (myAP1.dblCenterDistanceActual / myGear.Inch * (myGear.dblBaseDiameter / 2 / myGear.Inch / ((myGear.dblBaseDiameter / myGear.Inch - myMateGear.dblBaseDiameter / myMateGear.Inch) / 2)))
                    ElseIf myMateGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                        dblWorkingPressureAngle = myMateGear.dblBaseDiameter / 2 / myMateGear.Inch / (myAP1.dblCenterDistanceActual / myGear.Inch * (myMateGear.dblBaseDiameter / 2 / myMateGear.Inch / ((myMateGear.dblBaseDiameter / myMateGear.Inch - myGear.dblBaseDiameter / myGear.Inch) / 2)))
                    ElseIf myGear.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                        dblWorkingPressureAngle = myGear.dblPressureAngle
                        Exit Property
                    ElseIf myMateGear.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                        dblWorkingPressureAngle = myGear.dblPressureAngle
                        Exit Property
                    Else
                        ' External pair: cos φ′ = (db1 + db2)/(2·CD); base sum 5.638 at CD 3.05
                        ' gives 0.9243, about 22.4°.
                        dblWorkingPressureAngle = myGear.dblBaseDiameter / 2 / myGear.Inch / (myAP1.dblCenterDistanceActual / myGear.Inch * (myGear.dblBaseDiameter / 2 / myGear.Inch / ((myGear.dblBaseDiameter / myGear.Inch + myMateGear.dblBaseDiameter / myMateGear.Inch) / 2)))
                    End If

                    ' A cosine of 1 or more means the base circles cannot reach at this distance,
                    ' so 0 is returned; NaN also fails this test and gives 0.
                    If dblWorkingPressureAngle < 1 Then
                        dblWorkingPressureAngle = Formulas.ArcCos(dblWorkingPressureAngle) / (Math.PI / 180)
                    Else
                        dblWorkingPressureAngle = 0
                    End If

                    Exit Property
                    On Error GoTo 0
                End If


            Else
                dblWorkingPressureAngle = 0
                Exit Property
            End If

        End Get

    End Property

    ''' <summary>
    ''' Rotation in radians of a planet copy X. It is 0 with no mate, inherited from the parent for
    ''' a shaft mate, and otherwise the compensation angle plus the planet position angle scaled by
    ''' a tooth-count ratio chosen by the planet mode.
    ''' </summary>
    ReadOnly Property radPlanetRotation(X As Int16) As Double
        Get
            Dim objParent As Object = objComponent
            Dim objMateGear As Object = Nothing

            Dim objSuperParent As AssyPosition = objParentAssyPosition()
            If Not objSuperParent Is Nothing Then
                If Not objSuperParent.objComponent Is Nothing Then
                    objMateGear = objSuperParent.objComponent
                End If
            End If

            If objMateGear Is Nothing Then
                radPlanetRotation = 0
                Exit Property
            End If

            'Special Case: 3rd level APs
            If intMateType = MateType.Shaft Then

                ' Recursive call up the chain, so a shaft-mounted part turns with the gear it sits
                ' on.
                radPlanetRotation = objSuperParent.radPlanetRotation(X)

            Else
                Select Case Default1.objAssemblyGearTeq.Mode_Planet
                    Case Options.PlanetMode.Figure_2, Options.PlanetMode.Figure_9, Options.PlanetMode.Figure_11

                        ' These modes use 1 − Nmate/Nself; at 120° with 30 mate teeth and 20 own
                        ' teeth this gives 120 × (1 − 1.5) = −60° before compensation.
                        radPlanetRotation = sngMateCompensateAngle + Default1.objAssemblyGearTeq.dblPlanetPosition(X) * (Math.PI / 180) * (1 - objMateGear.intNumberOfTeeth / objParent.intNumberOfTeeth)

                    Case Options.PlanetMode.Figure_8
                        Dim objSun As Spur = Default1.objAssemblyGearTeq.apSun.objComponent
                        Dim objPlanet_2 As Spur = Default1.objAssemblyGearTeq.apPlanet_2.objComponent
                        ' Figure 8 takes its ratio from the sun and second planet and reads
                        ' dblPlanetPositions rather than dblPlanetPosition.
                        radPlanetRotation = sngMateCompensateAngle + Default1.objAssemblyGearTeq.dblPlanetPositions(X) * (Math.PI / 180) * (1 + objSun.intNumberOfTeeth / objPlanet_2.intNumberOfTeeth)
                    Case Else
                        ' Default: 1 + Nmate/Nself, so the same numbers give 120 × 2.5 = 300°; "/"
                        ' on the integer counts yields a Double, so the ratio is not truncated.
                        radPlanetRotation = sngMateCompensateAngle + Default1.objAssemblyGearTeq.dblPlanetPosition(X) * (Math.PI / 180) * (1 + objMateGear.intNumberOfTeeth / objParent.intNumberOfTeeth)
                End Select

            End If

        End Get
    End Property

    <System.ComponentModel.Category("Spur"),
    System.ComponentModel.Description("Pressure Angle, Working is the angle of the tooth at the pitch diameter.  Normally the same as pressure angle unless either gear in the set has been modified or the center distance has been changed."),
     OrderedPropertyGrid.PropertyOrder(211)>
    Public ReadOnly Property Pressure_Angle_Working() As String
        Get
            ' This position is the gear and its parent is the mate, matching dblWorkingDepth and
            ' dblEfficiency.
            Return Format(dblWorkingPressureAngle(Me, objParentAssyPosition), "0.000" & Default1.Angle_Units)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property dblCoefficientOfFriction As Double
        Get
            Return m_dblCoefficientOfFriction
        End Get
        Set(value As Double)
            m_dblCoefficientOfFriction = value
        End Set
    End Property

    <System.ComponentModel.Category("Spur"),
    System.ComponentModel.Description("Coefficient of Friction"),
     OrderedPropertyGrid.PropertyOrder(208)>
    Public Property Friction_Coefficient() As String
        Get
            Return Format(dblCoefficientOfFriction, "0.0000")
        End Get

        Set(value As String)
            ' Text that does not parse, or a value above 1, leaves the coefficient unchanged
            ' without any error.
            Dim dblTempValue As Double
            Dim bolvalid As Boolean
            Default1.ExtractSimpleValue(value, dblTempValue, 4, bolvalid)
            If bolvalid Then
                If dblTempValue <= 1 Then
                    dblCoefficientOfFriction = dblTempValue
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Efficiency as a percentage: 100 − (50μ/α)·(Hs² + Ht²)/(Hs + Ht), where each H is (ratio ±
    ''' 1)(√((Da/D)² − cos²φ) − sin φ), with minus for an internal gear.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property dblEfficiency() As Single
        Get
            Dim objParentAP As AssyPosition = objParentAssyPosition
            If Not objParentAP Is Nothing And TypeOf objComponent Is Spur _
            AndAlso TypeOf objParentAP.objComponent Is Spur Then
                Dim objGear As Spur = CType(objComponent, Spur)
                Dim objMateGear As Spur = CType(DirectCast(objParentAP, AssyPosition).objComponent, Spur)


                If intMateType = MateType.Gear Then
                    ' Zero diameters would make Da/D undefined, so efficiency is reported as 0.
                    If objGear.dblMajorDiameter = 0 Or objGear.dblPitchDiameter = 0 Then Return 0
                    Dim dblPressureAngle As Single = dblWorkingPressureAngle(Me, objParentAP) * (Math.PI / 180)

                    'finding values K2 and 22
                    Dim dblaverage As Double = 0
                    Dim dblinbetween As Double = 0
                    Dim dblalpha As Double = Cos(dblPressureAngle)

                    ' An internal pair keeps this cosine; the helical case below overrides it.
                    If objGear.dblHelicalAngle > 0.001 Then dblalpha = Cos(Atan(Tan(dblPressureAngle) * Cos(objGear.dblHelicalAngle * Math.PI / 180))) / (Cos(objGear.dblHelicalAngle * Math.PI / 180) ^ 2)
                    If objGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                        dblaverage = (sngGearRatio - 1) * (Sqrt((objGear.dblMajorDiameter / objGear.dblPitchDiameter) ^ 2 - Cos(dblPressureAngle) ^ 2) - Sin(dblPressureAngle))
                    Else
                        dblaverage = (sngGearRatio + 1) * (Sqrt((objGear.dblMajorDiameter / objGear.dblPitchDiameter) ^ 2 - Cos(dblPressureAngle) ^ 2) - Sin(dblPressureAngle))
                    End If
                    If objMateGear.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                        dblinbetween = (sngGearRatio - 1) * (Sqrt((objMateGear.dblMajorDiameter / objMateGear.dblPitchDiameter) ^ 2 - Cos(dblPressureAngle) ^ 2) - Sin(dblPressureAngle))
                    Else
                        dblinbetween = (sngGearRatio + 1) * (Sqrt((objMateGear.dblMajorDiameter / objMateGear.dblPitchDiameter) ^ 2 - Cos(dblPressureAngle) ^ 2) - Sin(dblPressureAngle))
                    End If

                    ' Example at 20°, μ 0.05, sngGearRatio 2, Da/D 1.1 and 1.05: H values 0.689
                    ' and 0.380 give 0.579, and 100 − 2.660 × 0.579 ≈ 98.46.
                    Return 100 - ((50 * dblCoefficientOfFriction / dblalpha) * ((dblaverage ^ 2 + dblinbetween ^ 2) / (dblaverage + dblinbetween)))

                Else
                    Return 0
                End If

            End If

            ' Reached when there is no parent or the pair is not two Spurs.
            Return 0
        End Get
    End Property

End Class
