' Derives spline clearances against a mating spline, and chain, timing-belt and vee-belt lengths
' and center distances between a component and its parent component, and formats them as text for
' a property grid. The Browsable(False) Double properties do the arithmetic. The String properties
' check the component, parent and mate types, then format a number with strDecimals and
' LengthUnits or return a short message. Length setters parse text and solve for a center
' distance, which goes into one of three backing fields. The length getters read those fields, so
' lengths and center distances stay tied together. Failed type checks give sentinel numbers
' (999999, 919191 or 0) rather than exceptions.
Option Explicit On
Option Infer Off

Imports System.ComponentModel
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32

Partial Public Class AssyPosition

#Region "Properties 'With Units'"

    ''' <summary>
    ''' Largest actual clearance: the internal spline's maximum actual space width minus the
    ''' external spline's minimum actual tooth thickness. Each value is divided by its own
    ''' component's Inch, and the difference is multiplied by the external spline's Inch. The result
    ''' is therefore in the external spline's units, whichever side this position holds. Returns
    ''' 999999 when there is no mate or the mate is not the opposite spline kind, and 0 when this
    ''' component is not a spline.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblMaxActualToothClearance() As Double
        Get
            Dim dblActualClearanceMaximum As Double
            Dim objExternal As SplineExternal = Nothing
            Dim objInternal As SplineInternal = Nothing
            Dim objMateAP As AssyPosition = GetMySplineMateAP()
            If objMateAP IsNot Nothing Then
                If TypeOf objComponent Is SplineExternal Then
                    objExternal = CType(objComponent, SplineExternal)
                    If TypeOf objMateAP.objComponent Is SplineInternal Then
                        objInternal = CType(objMateAP.objComponent, SplineInternal)
                        ' Example: with equal Inch factors k, a space width of 0.5020 and a tooth
                        ' thickness of 0.4960 give (0.5020/k - 0.4960/k)*k = 0.0060.
                        dblActualClearanceMaximum = _
                            (objInternal.dblMaxActualSpaceWidth / objInternal.Inch - _
                             objExternal.dblMinActualToothThickness / objExternal.Inch) * _
                            objExternal.Inch
                    Else
                        ' Same 999999 sentinel as the no-mate case, so callers cannot tell the two
                        ' apart.
                        dblActualClearanceMaximum = 999999.0R
                    End If
                ElseIf TypeOf objComponent Is SplineInternal Then
                    objInternal = CType(objComponent, SplineInternal)
                    If TypeOf objMateAP.objComponent Is SplineExternal Then
                        objExternal = CType(objMateAP.objComponent, SplineExternal)
                        ' Same expression as the external branch; the final factor is still the
                        ' external spline's Inch, which here is the mate's.
                        dblActualClearanceMaximum = _
                            (objInternal.dblMaxActualSpaceWidth / objInternal.Inch - _
                             objExternal.dblMinActualToothThickness / objExternal.Inch) * _
                            objExternal.Inch
                    Else
                        dblActualClearanceMaximum = 999999.0R
                    End If
                Else
                    ' A non-spline component gives 0, distinct from the 999999 no-mate sentinel.
                    dblActualClearanceMaximum = 0
                End If
            Else
                dblActualClearanceMaximum = 999999.0R
            End If

            Return dblActualClearanceMaximum
        End Get

    End Property

    ''' <summary>
    ''' Effective clearance: the internal spline's maximum effective space width minus the external
    ''' spline's minimum effective tooth thickness, rescaled by the mate spline's Inch in both
    ''' branches. Unlike the actual-clearance properties, it finds the mate by name through
    ''' Formulas.GetAPbyName(strMate), and only when intMateType is Shaft. Every other case returns
    ''' 919191.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property dblEffectiveClearance() As Double
        Get
            Dim dblClearance As Double
            ' This local shadows the objComponent member, which is why the member is reached as
            ' Me.objComponent below.
            Dim objComponent As SplineExternal = Nothing
            Dim objMateComponent As SplineInternal = Nothing

            If TypeOf Me.objComponent Is SplineExternal Then
                objComponent = CType(Me.objComponent, SplineExternal)
                ' For any mate type other than Shaft, objMateComponent stays Nothing and the
                ' 919191 sentinel is returned.
                If intMateType = MateType.Shaft Then
                    Dim objAP As AssyPosition = Formulas.GetAPbyName(strMate)
                    If objAP Is Nothing Then
                        objMateComponent = Nothing
                    ElseIf TypeOf objAP.objComponent Is SplineInternal Then
                        objMateComponent = CType(objAP.objComponent, SplineInternal)
                    End If
                End If
                ' objComponent is always set in this branch, so the test reduces to whether a
                ' named internal mate was found.
                If objComponent IsNot Nothing And objMateComponent IsNot Nothing Then
                    ' Example: with equal Inch factors, a space width of 0.5030 and a tooth
                    ' thickness of 0.4980 give 0.0050 in the internal mate's units.
                    dblClearance = _
                        (objMateComponent.dblMaxEffectiveSpaceWidth / objMateComponent.Inch - _
                         objComponent.dblMinEffectiveToothThickness / objComponent.Inch) * _
                        objMateComponent.Inch
                Else
                    dblClearance = 919191
                End If

            ElseIf TypeOf Me.objComponent Is SplineInternal Then

                ' Here this position holds the internal spline, so the roles swap and the external
                ' side comes from the named mate.
                objMateComponent = CType(Me.objComponent, SplineInternal)
                If intMateType = MateType.Shaft Then
                    Dim objAP As AssyPosition = Formulas.GetAPbyName(strMate)
                    If objAP Is Nothing Then
                        objComponent = Nothing
                    ElseIf TypeOf objAP.objComponent Is SplineExternal Then
                        objComponent = CType(objAP.objComponent, SplineExternal)
                    End If
                End If
                If objComponent IsNot Nothing And objMateComponent IsNot Nothing Then
                    ' The final factor is the external spline's Inch, which in this branch is the
                    ' mate's.
                    dblClearance = _
                        (objMateComponent.dblMaxEffectiveSpaceWidth / objMateComponent.Inch - _
                         objComponent.dblMinEffectiveToothThickness / objComponent.Inch) * _
                        objComponent.Inch
                Else
                    dblClearance = 919191
                End If

            Else
                dblClearance = 919191
            End If

            Return dblClearance
        End Get
    End Property


    ''' <summary>
    ''' Grid text for the minimum actual clearance. The spline test looks at
    ''' Default1.objActiveComponent, not this position's component, so this position's own component
    ''' type does not decide whether a number or n/a is shown.
    ''' </summary>
    <CategoryAttribute("Spline Tolerances ANSI"), Description("Defines the Minimum Actual Clearance.  This is a read only value per the selected standard/class.")> _
    Public ReadOnly Property Clearance_Actual_Minimum() As String
        Get
            Dim dblClearance As String
            If TypeOf Default1.objActiveComponent Is SplineInternal Or _
            TypeOf Default1.objActiveComponent Is SplineExternal Then
                dblClearance = VB.Format(dblMinActualToothClearance, strDecimals & LengthUnits)
                ' The 999999 sentinel from dblMinActualToothClearance is recognised in the
                ' formatted text by its first six characters. The check therefore depends on the
                ' format emitting those digits first.
                If Strings.Left(dblClearance, 6) = "999999" Then Return ("no mating spline")
            Else : dblClearance = "n/a"
            End If

            Return dblClearance
        End Get
    End Property

    ''' <summary>
    ''' Minimum actual clearance: this component's dblMBD plus the mate component's
    ''' GetEffectiveVariation. GetEffectiveVariation is called with the unqualified dblMBD, resolved
    ''' in this class's scope rather than as objMyComponent.dblMBD. Both spline orders use the same
    ''' expression. The sentinels match dblMaxActualToothClearance: 999999 for a missing or
    ''' mismatched mate, 0 for a non-spline.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property dblMinActualToothClearance() As Double
        Get
            Dim dblActualClearanceMinimum As Double
            Dim objMyComponent As SplineInherit = Nothing
            Dim objMateComponent As SplineInherit = Nothing
            Dim objMateAP As AssyPosition = GetMySplineMateAP()
            If objMateAP IsNot Nothing Then
                If TypeOf objComponent Is SplineExternal Then
                    objMyComponent = CType(objComponent, SplineExternal)
                    If TypeOf objMateAP.objComponent Is SplineInternal Then
                        objMateComponent = CType(objMateAP.objComponent, SplineInternal)
                        dblActualClearanceMinimum = _
                        objMyComponent.dblMBD +
                            objMateComponent.GetEffectiveVariation(dblMBD)
                    Else
                        dblActualClearanceMinimum = 999999.0R
                    End If
                ElseIf TypeOf objComponent Is SplineInternal Then
                    objMyComponent = CType(objComponent, SplineInternal)
                    If TypeOf objMateAP.objComponent Is SplineExternal Then
                        objMateComponent = CType(objMateAP.objComponent, SplineExternal)
                        dblActualClearanceMinimum = _
                            objMyComponent.dblMBD +
                            objMateComponent.GetEffectiveVariation(dblMBD)
                    Else
                        dblActualClearanceMinimum = 999999.0R
                    End If
                Else
                    dblActualClearanceMinimum = 0
                End If
            Else
                dblActualClearanceMinimum = 999999.0R
            End If

            Return dblActualClearanceMinimum
        End Get

    End Property


    ''' <summary>
    ''' For spline active components this always formats the fixed value 0; nothing is computed.
    ''' </summary>
    <CategoryAttribute("Spline Tolerances ANSI"), Description("Defines the Minimum Effective Clearance.  The value is always 0.00")> _
    Public ReadOnly Property Clearance_Effective_Minimum() As String
        Get
            Dim dblClearance As String

            If TypeOf Default1.objActiveComponent Is SplineInternal Or TypeOf Default1.objActiveComponent Is SplineExternal Then

                dblClearance = VB.Format(0, strDecimals & LengthUnits)

            Else : dblClearance = "n/a"
            End If

            Return dblClearance
        End Get
    End Property


    ''' <summary>
    ''' Shows dblCenterDistanceChain only when both this component and its parent component are
    ''' sprockets and the mate type is Belt_or_Chain. A non-chain mate yields a message; anything
    ''' else yields n/a.
    ''' </summary>
    <CategoryAttribute("Chain Sprocket"), _
         Description("The distance between the centers of a pair of chain sprockets.")> _
    Public Property Center_Distance_Chain() As String
        Get
            Dim objMateComponent As AssyPosition
            Dim objParentMate As Object
            Dim objSpr As Sprocket = Nothing
            If TypeOf objComponent Is Sprocket Then
                objSpr = CType(objComponent, Sprocket)
                objMateComponent = objParentAssyPosition
                objParentMate = objComponentParent
                If TypeOf objParentMate Is Sprocket Then
                    If Not objParentMate Is Nothing Then
                        If intMateType = MateType.Belt_or_Chain Then
                            Return VB.Format(dblCenterDistanceChain, strDecimals & LengthUnits)
                        End If
                        Return "Mate type is not a Chain type."
                    End If
                End If
            End If
            Return "n/a"
        End Get
        Set(Value As String)
            ' The setter does no type checks, so any parsed value is stored. A failed parse leaves
            ' the old distance untouched.
            Dim dblValue As Double
            Dim blnReadOK As Boolean
            Default1.ExtractLinearValue(Value, dblValue, 4, LengthUnits, blnReadOK)
            If blnReadOK Then
                dblCenterDistanceChain = dblValue
            End If
        End Set
    End Property
    ''' <summary>
    ''' Formats dblChainLength under the same sprocket and Belt_or_Chain checks as
    ''' Center_Distance_Chain.
    ''' </summary>
    <CategoryAttribute("Chain Sprocket"), _
     Description("Defines the length of chain for this component and its parent.")> _
    Public Property Chain_Length() As String
        Get
            Dim objMateComponent As AssyPosition
            Dim objParentMate As Object
            If TypeOf objComponent Is Sprocket Then
                Dim objSpr As Sprocket
                objSpr = CType(objComponent, Sprocket)
                objMateComponent = objParentAssyPosition
                objParentMate = objComponentParent
                If TypeOf objParentMate Is Sprocket Then
                    If Not objParentMate Is Nothing Then
                        If intMateType = MateType.Belt_or_Chain Then
                            Return VB.Format(dblChainLength, strDecimals & LengthUnits)
                        End If
                        Return "Mate type is not a Chain type."
                    End If
                End If
            End If
            Return "n/a"
        End Get
        Set(Value As String)
            Dim dblValue As Double
            Dim blnReadOK As Boolean
            Default1.ExtractLinearValue(Value, dblValue, 4, LengthUnits, blnReadOK)
            If blnReadOK Then
                ' Assigning dblChainLength stores no length; its setter solves for a new
                ' dblCenterDistanceChain.
                dblChainLength = dblValue
            End If
        End Set

    End Property

    ''' <summary>
    ''' Chain length from the tooth counts and pitch radii of this sprocket and its parent sprocket
    ''' and from dblCenterDistanceChain. Returns 0 when the parent is not a sprocket, this component
    ''' is not a sprocket or the mate type is not Belt_or_Chain. The length is never stored; every
    ''' read recomputes it from the center distance.
    ''' </summary>
    <Browsable(False)> _
    Public Property dblChainLength() As Double
        Get
            Dim dblLength As Double
            Dim objMateComponent As AssyPosition
            Dim objParentMate As Object
            Dim dblArcStraddling As Double
            If TypeOf objComponent Is Sprocket Then
                Dim objSpr As Sprocket
                objSpr = CType(objComponent, Sprocket)
                objMateComponent = objParentAssyPosition
                objParentMate = objComponentParent
                If TypeOf objParentMate Is Sprocket Then
                    Dim myChainSprocket As Sprocket
                    myChainSprocket = CType(objParentMate, Sprocket)
                    If intMateType = MateType.Belt_or_Chain Then
                        Dim intNumberofTeeth1 As Short
                        Dim intNumberofTeeth2 As Short
                        Dim sngPitchRadius1 As Single
                        Dim sngPitchRadius2 As Single
                        ' Index 1 is the sprocket with more teeth, and ties go to the parent, so
                        ' the larger wrap term uses it. The parent's radius is rescaled by its own
                        ' Inch and this sprocket's Inch, so both radii are in this sprocket's
                        ' units.
                        If objSpr.intNumberofTeeth > myChainSprocket.intNumberofTeeth Then
                            intNumberofTeeth1 = CShort(objSpr.intNumberofTeeth)
                            intNumberofTeeth2 = CShort(myChainSprocket.intNumberofTeeth)
                            sngPitchRadius1 = CSng(objSpr.dblPitchDiameter / 2)
                            sngPitchRadius2 = CSng(myChainSprocket.dblPitchDiameter / 2 / myChainSprocket.Inch * objSpr.Inch)
                        Else
                            intNumberofTeeth1 = CShort(myChainSprocket.intNumberofTeeth)
                            intNumberofTeeth2 = CShort(objSpr.intNumberofTeeth)
                            sngPitchRadius1 = CSng(myChainSprocket.dblPitchDiameter / 2 / myChainSprocket.Inch * objSpr.Inch)
                            sngPitchRadius2 = CSng(objSpr.dblPitchDiameter / 2)
                        End If
                        ' With no center distance set, the length falls back to this sprocket's
                        ' own pitch circumference rather than a two-sprocket loop.
                        If dblCenterDistanceChain = 0 Then
                            dblLength = objSpr.dblPitchDiameter * System.Math.PI
                        Else
                            ' Example: R1 = 3, R2 = 2 and C = 10 give a = asin(0.1), about 0.1002.
                            ' With 40 and 20 teeth at 0.5 pitch, the length is about 10.64 + 4.68
                            ' + 19.90 = 35.22.
                            dblArcStraddling = Formulas.ArcSin((sngPitchRadius1 - sngPitchRadius2) / dblCenterDistanceChain)
                            ' The chain wraps (pi + 2a)/(2 pi) of the larger sprocket's pitch line
                            ' and (pi - 2a)/(2 pi) of the smaller one's, with a in radians. Two
                            ' straight spans of C·cos(a) are added. With a = 0, two 20-tooth
                            ' sprockets at 0.5 pitch and C = 10 give 5 + 5 + 20 = 30.
                            dblLength = (Math.PI + 2 * dblArcStraddling) / (2 * Math.PI) * intNumberofTeeth1 * objSpr.dblChainPitch + (Math.PI - 2 * dblArcStraddling) / (2 * Math.PI) * intNumberofTeeth2 * objSpr.dblChainPitch + 2 * dblCenterDistanceChain * Math.Cos(dblArcStraddling)
                        End If
                    Else
                        dblLength = 0
                    End If
                Else : dblLength = 0
                End If
            Else
                dblLength = 0
            End If

            Return dblLength
        End Get
        Set(Value As Double)
            ' Setting a length solves for the center distance instead of storing the length. Q
            ' removes half the sum of the pitch circumferences, and x is the larger root of 2C^2 -
            ' QC + (d1 - d2)^2/4 = 0. That inverts the belt relation used by Gear_Belt_Length, not
            ' the arc formula in the getter, so reading the length back can differ slightly from
            ' the value set.
            If intMateType = MateType.Belt_or_Chain Then
                If TypeOf objComponent Is Sprocket Then
                    Dim objSpr As Sprocket
                    objSpr = CType(objComponent, Sprocket)
                    Dim objMateComponent As AssyPosition
                    Dim objParentMate As Object
                    objMateComponent = objParentAssyPosition
                    objParentMate = objComponentParent
                    ' A parent that is not a sprocket resets the chain center distance to 0. A
                    ' non-chain mate type or a non-sprocket component leaves it unchanged.
                    If TypeOf objParentMate Is Sprocket Then
                        If intMateType = MateType.Belt_or_Chain Then
                            Dim d1 As Double = objSpr.dblPitchDiameter 'Inches
                            ' objParentMate is typed Object, so dblPitchDiameter is resolved by
                            ' late binding at run time.
                            Dim d2 As Double = objParentMate.dblPitchDiameter 'Inches
                            Dim Q As Double = Value - Math.PI * (d1 + d2) / 2 'Inches
                            ' Example: d1 = d2 = 4 and Value = 40 give Q = 40 - 4π ≈ 27.434 and x
                            ' ≈ 13.717. When Q^2 < 2(d2 - d1)^2, Math.Sqrt returns NaN and NaN is
                            ' stored as the center distance.
                            Dim x As Double = (Q + Math.Sqrt(Q ^ 2 - 2 * (d2 - d1) ^ 2)) / 4
                            dblCenterDistanceChain = x
                        End If
                    Else : dblCenterDistanceChain = 0
                    End If
                End If
            End If


        End Set
    End Property

    ''' <summary>
    ''' Shows the chain length divided by twice the chain pitch, to two decimals. It first checks
    ''' for a parent sprocket with the same Chain_Number and a Belt_or_Chain mate, and each failed
    ''' check returns its own message. Example: a length of 30 at pitch 0.5 shows 30.00.
    ''' </summary>
    <CategoryAttribute("Chain Sprocket"), _
     Description("Displays the number of even full pitches for this component and its parent sprocket.")> _
    Public Property Even_Full_Pitches() As String

        Get
            Dim objMateComponent As AssyPosition
            Dim objParentMate As Object
            Dim dblPitches As Double
            If TypeOf objComponent Is Sprocket Then
                Dim objSpr As Sprocket
                objSpr = CType(objComponent, Sprocket)
                objMateComponent = objParentAssyPosition
                objParentMate = objComponentParent
                If Not objParentMate Is Nothing Then
                    If TypeOf objParentMate Is Sprocket Then
                        ' Chain_Number is read by late binding from the Object-typed parent.
                        If (objSpr.Chain_Number = objParentMate.Chain_Number) Then
                            If intMateType() = MateType.Belt_or_Chain Then
                                dblPitches = dblChainLength / (2 * objSpr.dblChainPitch)
                                Return VB.Format(dblPitches, "0.00")
                            End If
                            Return "Mate type is not a Chain type."
                        End If
                        Return "Parent mate is not the same chain number."
                    End If
                    Return "Parent mate is not a sprocket."
                End If
                Return "n/a"
            End If
            Return "n/a"
        End Get

        Set(value As String)
            Dim d As Double
            Dim blnOK As Boolean
            ' The input is parsed as a plain number, not a length. It is multiplied by twice the
            ' chain pitch and passed to dblChainLength, whose setter turns it into a new center
            ' distance or ignores it unless the mate type is Belt_or_Chain. Example: 30 at pitch
            ' 0.5 sets a length of 30.
            Default1.ExtractSimpleValue(value, d, 5, blnOK)
            If blnOK Then
                If TypeOf objComponent Is Sprocket Then
                    Dim objSpr As Sprocket
                    objSpr = CType(objComponent, Sprocket)
                    Dim objMateComponent As AssyPosition
                    objMateComponent = objParentAssyPosition
                    Dim objParentMate As Object
                    objParentMate = objComponentParent
                    If TypeOf objParentMate Is Sprocket Then
                        If objSpr.Chain_Number = objParentMate.Chain_Number Then
                            If Not objParentMate Is Nothing Then
                                dblChainLength = d * (2 * objSpr.dblChainPitch)
                            End If
                        End If
                    End If
                End If
            End If
        End Set
    End Property


#End Region

#Region "Properties, single units dblCenterDistanceChain,(.CenterDistanceGearBelt, .VeeBeltLength)"
    ''' <summary>
    ''' Backing value for the chain center distance. dblChainLength reads it and its setter writes
    ''' it; a value of 0 makes the chain length fall back to one pitch circumference.
    ''' </summary>
    <Browsable(False)> _
    Public Property dblCenterDistanceChain() As Double
        Get
            Return m_dblCenterDistanceChain
        End Get
        Set(ByVal Value As Double)
            m_dblCenterDistanceChain = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the chain and vee-belt versions, only the component type is checked here, not the
    ''' parent or the mate type.
    ''' </summary>
    <CategoryAttribute("Gear Belt"), _
        Description("The distance between the centers of a pair of timing belt pulleys.")> _
    Public Property Center_Distance_GearBelt() As String
        Get
            If TypeOf objComponent Is GearBelt Then
                Return VB.Format(dblCenterDistanceGearBelt, strDecimals & LengthUnits)
            End If
            Return "n/a"

        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnReadOK As Boolean
            Default1.ExtractLinearValue(Value, dblValue, 4, LengthUnits, blnReadOK)
            If blnReadOK Then
                dblCenterDistanceGearBelt = dblValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' Belt length is 2C + 1.5707963267948966·(d1 + d2) + (d1 - d2)^2/(4C), with the parent's pitch
    ''' diameter rescaled by the two Inch factors into this pulley's units. It is computed in Single
    ''' and shown with a fixed two decimals instead of strDecimals. Example: d1 = 4, d2 = 2 and C =
    ''' 10 give 20 + 9.42 + 0.10 = 29.52.
    ''' </summary>
    <CategoryAttribute("Gear Belt"), _
         Description("Currently this defines only the length of a belt for this component and its parent.")> _
    Public Property Gear_Belt_Length() As String

        Get
            Dim objMateComponent As AssyPosition
            Dim objParentMate As Object
            Dim sngBeltLength As Single
            If TypeOf objComponent Is GearBelt Then
                Dim objBelt As GearBelt
                objBelt = CType(objComponent, GearBelt)
                objMateComponent = objParentAssyPosition
                objParentMate = objComponentParent
                If TypeOf objParentMate Is GearBelt Then
                    Dim myGearBelt As GearBelt
                    myGearBelt = CType(objParentMate, GearBelt)
                    If intMateType = MateType.Belt_or_Chain Then
                        ' A zero center distance falls back to this pulley's pitch circumference,
                        ' which also keeps the division by 4C from being reached.
                        If dblCenterDistanceGearBelt = 0 Then
                            sngBeltLength = CSng(objBelt.dblPitchDiameter * Math.PI)
                        Else
                            sngBeltLength = CSng(2 * dblCenterDistanceGearBelt + _
                                             (1.5707963267948966 * (objBelt.dblPitchDiameter + _
                                             myGearBelt.dblPitchDiameter / myGearBelt.Inch * objBelt.Inch) + _
                                             (objBelt.dblPitchDiameter - _
                                              myGearBelt.dblPitchDiameter / myGearBelt.Inch * objBelt.Inch) ^ 2 / _
                                             (4 * dblCenterDistanceGearBelt)))
                        End If
                        Return VB.Format(sngBeltLength, "0.00" & LengthUnits)
                    End If
                    Return "Mate type is not a belt mate."
                End If
                Return "Parent mate is not a gear belt pulley."
            End If
            Return "n/a"
        End Get

        Set(value As String)
            ' Inverts the getter's relation for C: Q subtracts Math.PI·(d1 + d2)/2, then x = (Q +
            ' √(Q² - 2(d2 - d1)²))/4. Example: d1 = 4, d2 = 2 and a length of 29.52 give Q ≈
            ' 20.095 and x ≈ 10.00.
            Dim sngValue As Double
            Dim blnOK As Boolean
            Default1.ExtractLinearValue(value, sngValue, 4, LengthUnits, blnOK)
            If blnOK Then
                If TypeOf objComponent Is GearBelt Then
                    Dim objBelt As GearBelt = CType(objComponent, GearBelt)
                    Dim objMateComponent As AssyPosition = objParentAssyPosition
                    Dim objParentMate As Object = objComponentParent
                    If TypeOf objParentMate Is GearBelt Then
                        ' A non-belt mate type resets the gear belt center distance to 0, while a
                        ' parent that is not a gear belt pulley leaves it unchanged. The vee-belt
                        ' setter does the reverse.
                        If intMateType = MateType.Belt_or_Chain Then
                            Dim d1 As Double = objBelt.dblPitchDiameter 'Inches
                            Dim d2 As Double = objParentMate.dblPitchDiameter 'Inches
                            Dim Q As Double = sngValue - Math.PI * (d1 + d2) / 2 'Inches
                            Dim x As Double = (Q + Math.Sqrt(Q ^ 2 - 2 * (d2 - d1) ^ 2)) / 4
                            dblCenterDistanceGearBelt = x
                        Else : dblCenterDistanceGearBelt = 0
                        End If
                    End If

                End If

            End If
        End Set

    End Property

    ''' <summary>
    ''' Backing value for the timing-belt center distance, read by Gear_Belt_Length and written by
    ''' its setter and by Center_Distance_GearBelt.
    ''' </summary>
    <Browsable(False)> _
    Public Property dblCenterDistanceGearBelt() As Double
        Get
            Return m_dblCenterDistanceGearBelt
        End Get
        Set(ByVal Value As Double)
            m_dblCenterDistanceGearBelt = Value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same belt relation and zero-distance fallback as Gear_Belt_Length, applied to belt
    ''' pulleys and dblCenterDistanceVeeBelt, and shown to three decimals.
    ''' </summary>
    <CategoryAttribute("Belt Pulley"), _
       Description("Currently this defines only the length of a belt for this component and its parent.")> _
    Public Property Vee_Belt_Length() As String

        Get
            Dim objMateComponent As AssyPosition
            Dim objParentMate As Object
            Dim sngBeltLength As Single
            If TypeOf objComponent Is BeltPulley Then
                Dim objBeltPull As BeltPulley
                objBeltPull = CType(objComponent, BeltPulley)
                objMateComponent = objParentAssyPosition
                objParentMate = objComponentParent
                If TypeOf objParentMate Is BeltPulley Then
                    Dim myVeeBeltPulley As BeltPulley
                    myVeeBeltPulley = CType(objParentMate, BeltPulley)
                    If intMateType = MateType.Belt_or_Chain Then
                        If dblCenterDistanceVeeBelt = 0 Then
                            sngBeltLength = CSng(objBeltPull.dblPitchDiameter * Math.PI)
                        Else
                            sngBeltLength = CSng(2 * dblCenterDistanceVeeBelt + _
                                             (1.5707963267948966 * (objBeltPull.dblPitchDiameter + _
                                             myVeeBeltPulley.dblPitchDiameter / myVeeBeltPulley.Inch * objBeltPull.Inch) + _
                                             (objBeltPull.dblPitchDiameter - _
                                              myVeeBeltPulley.dblPitchDiameter / myVeeBeltPulley.Inch * objBeltPull.Inch) ^ 2 / _
                                             (4 * dblCenterDistanceVeeBelt)))
                        End If
                        Return VB.Format(sngBeltLength, "0.000" & LengthUnits)
                    End If
                    Return "Mate type is not a Belt type."
                End If
                Return "Parent mate is not a belt pulley."
            End If
            Return "n/a"
        End Get

        Set(value As String)
            Dim sngValue As Double
            Dim blnOK As Boolean
            Default1.ExtractLinearValue(value, sngValue, 4, LengthUnits, blnOK)
            If blnOK Then
                If TypeOf objComponent Is BeltPulley Then
                    Dim objBelt As BeltPulley = CType(objComponent, BeltPulley)
                    Dim objMateComponent As AssyPosition = objParentAssyPosition
                    Dim objParentMate As Object = objComponentParent
                    ' Here a parent that is not a belt pulley resets the vee-belt center distance
                    ' to 0, and a non-belt mate type leaves it unchanged. As in the other length
                    ' setters, a negative discriminant makes Math.Sqrt return NaN, which is then
                    ' stored.
                    If TypeOf objParentMate Is BeltPulley Then
                        If intMateType = MateType.Belt_or_Chain Then
                            Dim d1 As Double = objBelt.dblPitchDiameter 'Inches
                            Dim d2 As Double = objParentMate.dblPitchDiameter 'Inches
                            Dim Q As Double = sngValue - Math.PI * (d1 + d2) / 2 'Inches
                            Dim x As Double = (Q + Math.Sqrt(Q ^ 2 - 2 * (d2 - d1) ^ 2)) / 4
                            dblCenterDistanceVeeBelt = x
                        End If
                    Else : dblCenterDistanceVeeBelt = 0
                    End If

                End If

            End If
        End Set

    End Property

    ''' <summary>
    ''' Checks the component type and the mate type, but not whether the parent is a belt pulley.
    ''' </summary>
    <CategoryAttribute("Belt Pulley"), _
        Description("The distance between the centers of a pair of belt pulleys.")> _
    Public Property Center_Distance_BeltPulley() As String
        Get
            If TypeOf objComponent Is BeltPulley Then
                If intMateType = MateType.Belt_or_Chain Then
                    Return VB.Format(dblCenterDistanceVeeBelt, strDecimals & LengthUnits)
                End If
                Return "Mate type is not a Belt type."
            End If
            Return "n/a"

        End Get
        Set(ByVal Value As String)
            Dim dblValue As Double
            Dim blnReadOK As Boolean
            Default1.ExtractLinearValue(Value, dblValue, 4, LengthUnits, blnReadOK)
            ' The setter does no type checks; only a failed parse leaves the stored distance as it
            ' was.
            If blnReadOK Then
                dblCenterDistanceVeeBelt = dblValue
            End If
        End Set
    End Property
    ''' <summary>
    ''' Backing value for the vee-belt center distance. Vee_Belt_Length reads it, and a value of 0
    ''' selects its single-pulley fallback.
    ''' </summary>
    <Browsable(False)> _
    Public Property dblCenterDistanceVeeBelt() As Double
        Get
            Return m_dblCenterDistanceVeeBelt
        End Get
        Set(ByVal Value As Double)
            m_dblCenterDistanceVeeBelt = Value
        End Set
    End Property

#End Region

#Region "Methods"

#End Region


End Class
