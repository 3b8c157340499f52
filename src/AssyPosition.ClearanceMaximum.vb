' Computes mating geometry for an assembly position: the operating center distance of a spur gear
' against the spur named as its mate, and the maximum effective and actual clearance of a spline
' against its mating spline. Mates are found by name through Formulas.GetAPbyName or through
' GetMySplineMateAP. Each value is recomputed on every read from both components' current
' properties. The center distance getter stores its result in m_dblCenterDistanceSpur, which the
' setter also writes. The spline clearance returns 999999 when no fitting mate exists, and the
' string properties turn that into text for the property grid.
Imports GearTrax.OrderedPropertyGrid
Imports System.ComponentModel
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms

Partial Public Class AssyPosition

#Region "Properties"

    ''' <summary>
    ''' The setter only stores the value. The getter recomputes from the mate for Spur components
    ''' and otherwise returns whatever was last stored.
    ''' </summary>
    <Browsable(False)>
    Public Property dblCenterDistanceSpur As Double
        Set(ByVal value As Double)
            m_dblCenterDistanceSpur = value
        End Set
        Get
            Dim dblSpur2Pitch As Double
            Dim dblSpur1PressureAngle As Double
            Dim dblInvAlpha As Double
            Dim dblSpur1Backlash As Double
            Dim dblSpur2Backlash As Double
            Dim dblSpur1Tooth As Double
            Dim dblSpur2Tooth As Double
            Dim dblSpurTotal As Double
            Dim dblSpur2PitchDiameter As Double
            Dim dblSpur1NumberOfTeeth As Short
            Dim dblSpur2NumberOfTeeth As Short

            ' For a non-Spur component, none of the calculation runs and the stored field is
            ' returned unchanged.
            If TypeOf objComponent Is Spur Then

                ' While this flag is True, the stored value is returned as is, so a value just
                ' written through the setter is not replaced by a fresh calculation.
                If blnUpdatingCenterDistance = True Then
                    Return m_dblCenterDistanceSpur

                End If

                Dim objSelectedSpur As Spur = objComponent
                Dim objComponent2 As Object = Nothing

                ' With no mate name, 0 is returned and the stored field is left untouched.
                If strMate = "" Or strMate = "None" Then
                    Return 0

                End If

                Dim objAP As AssyPosition = Formulas.GetAPbyName(strMate)

                If objAP Is Nothing Then
                    objComponent2 = Nothing

                Else
                    objComponent2 = objAP.objComponent
                End If


                ' An unknown mate name and a mate that is not a Spur both give 0 without updating
                ' the stored field.
                If objComponent2 Is Nothing Then
                    Return 0

                End If

                If Not TypeOf objComponent2 Is Spur Then
                    Return 0

                End If

                ' Angles are held in degrees and are multiplied by this factor to get radians
                ' before Tan and Cos are applied. Every branch below reassigns this value from the
                ' mate's pressure angle.
                dblSpur1PressureAngle = objSelectedSpur.dblPressureAngle * 0.017453292519943295

                ' Only gear-type mates get a center distance. Any other mate type returns 0.
                If intMateType = MateType.Gear Then


                    ' Rack cases take the involute term, the tooth count and the pitch diameter
                    ' from the non-rack gear alone. Here the mate is the gear and the selected
                    ' spur is the rack.
                    If objComponent2.External_Internal_Rack = Spur.ExternalInternalRack.External And objSelectedSpur.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then

                        dblSpur1PressureAngle = objComponent2.dblPressureAngle * 0.017453292519943295
                        dblInvAlpha = Math.Tan(dblSpur1PressureAngle) - dblSpur1PressureAngle

                        ' Under DIN_867, each part's tooth thickness plus backlash is reduced by
                        ' its upper thickness allowance, divided by 1000 and by the cosine of the
                        ' helix angle, then scaled through 25.4 and Inch. Each result is divided
                        ' by that part's Inch value.
                        If objSelectedSpur.Gear_Standard = Spur.Standards.DIN_867 Then
                            dblSpur1Tooth = (objComponent2.dblToothThickness + objComponent2.dblBacklash - ((objComponent2.intDINUpperToothThicknessAllowance / 1000) / Math.Cos(objComponent2.dblhelicalangle * 0.017453292519943295)) / 25.4 * objComponent2.Inch) / objComponent2.inch
                            dblSpur2Tooth = (objSelectedSpur.dblToothThickness + objSelectedSpur.dblBacklash - ((objSelectedSpur.intDINUpperToothThicknessAllowance / 1000) / Math.Cos(objSelectedSpur.dblHelicalAngle * 0.017453292519943295)) / 25.4 * objSelectedSpur.Inch) / objSelectedSpur.Inch

                        Else
                            dblSpur1Tooth = (objComponent2.dblToothThickness + objComponent2.dblBacklash) / objComponent2.inch
                            dblSpur2Tooth = (objSelectedSpur.dblToothThickness + objSelectedSpur.dblBacklash) / objSelectedSpur.Inch

                        End If

                        ' The involute term tan α − α is corrected by how far the summed
                        ' thicknesses times diametral pitch exceed π, spread over the gear's
                        ' teeth. With P = 10 and each thickness 0.15708, the excess is about 0, so
                        ' the sum stays at tan α − α.
                        dblSpurTotal = dblInvAlpha + ((objSelectedSpur.dblDiametralPitch * (dblSpur1Tooth + dblSpur2Tooth) - (Math.PI)) / (objComponent2.intNumberOfTeeth))
                        ' This is the gear's tooth count over twice its diametral pitch. For
                        ' example, 20 teeth at P = 10 gives 1.0.
                        dblSpur2PitchDiameter = (objComponent2.intNumberOfTeeth) / (2 * objComponent2.dblDiametralPitch)
                        ' The sum goes to Formulas.Involute, and the cosine of the result is used
                        ' below as the working angle's cosine.
                        dblSpur2Pitch = Formulas.Involute(dblSpurTotal)
                        ' The distance is the pitch term scaled by cos(standard angle) /
                        ' cos(working angle) and then multiplied by the selected spur's Inch
                        ' value.
                        dblSpurTotal = Math.Cos(objComponent2.dblPressureAngle * 0.017453292519943295) / Math.Cos(dblSpur2Pitch) * dblSpur2PitchDiameter * objSelectedSpur.Inch

                    ElseIf objComponent2.External_Internal_Rack = Spur.ExternalInternalRack.Rack And objSelectedSpur.External_Internal_Rack = Spur.ExternalInternalRack.External Then

                        dblSpur1PressureAngle = objComponent2.dblPressureAngle * 0.017453292519943295
                        dblInvAlpha = Math.Tan(dblSpur1PressureAngle) - dblSpur1PressureAngle

                        If objSelectedSpur.Gear_Standard = Spur.Standards.DIN_867 Then
                            dblSpur1Tooth = (objComponent2.dblToothThickness + objComponent2.dblBacklash - ((objComponent2.intDINUpperToothThicknessAllowance / 1000) / Math.Cos(objComponent2.dblhelicalangle * 0.017453292519943295)) / 25.4 * objComponent2.Inch) / objComponent2.inch
                            dblSpur2Tooth = (objSelectedSpur.dblToothThickness + objSelectedSpur.dblBacklash - ((objSelectedSpur.intDINUpperToothThicknessAllowance / 1000) / Math.Cos(objSelectedSpur.dblHelicalAngle * 0.017453292519943295)) / 25.4 * objSelectedSpur.Inch) / objSelectedSpur.Inch
                        Else
                            dblSpur1Tooth = (objComponent2.dblToothThickness + objComponent2.dblBacklash) / objComponent2.inch
                            dblSpur2Tooth = (objSelectedSpur.dblToothThickness + objSelectedSpur.dblBacklash) / objSelectedSpur.Inch

                        End If

                        ' This is the mirror of the case above: the selected spur is the gear, so
                        ' its teeth and diametral pitch are used.
                        dblSpurTotal = dblInvAlpha + ((objSelectedSpur.dblDiametralPitch * (dblSpur1Tooth + dblSpur2Tooth) - (Math.PI)) / (objSelectedSpur.intNumberOfTeeth))
                        dblSpur2PitchDiameter = objSelectedSpur.intNumberOfTeeth / (2 * objSelectedSpur.dblDiametralPitch)
                        dblSpur2Pitch = Formulas.Involute(dblSpurTotal)
                        dblSpurTotal = Math.Cos(objComponent2.dblPressureAngle * 0.017453292519943295) / Math.Cos(dblSpur2Pitch) * dblSpur2PitchDiameter * objSelectedSpur.Inch

                    ElseIf objComponent2.External_Internal_Rack = Spur.ExternalInternalRack.Internal Or objSelectedSpur.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then

                        ' In the internal case, the index-2 thickness and tooth count always
                        ' belong to the internal gear, whichever side it is on. This keeps the
                        ' divisor N2 − N1 positive when the internal gear has more teeth.
                        If objComponent2.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then

                            If objSelectedSpur.Gear_Standard = Spur.Standards.DIN_867 Then

                                dblSpur1Backlash = (objSelectedSpur.dblToothThickness + objSelectedSpur.dblBacklash - objSelectedSpur.intDINUpperToothThicknessAllowance / 1000 / Math.Cos(objComponent2.dblhelicalangle * 0.017453292519943295) / 25.4 * objSelectedSpur.Inch) / objSelectedSpur.Inch
                                dblSpur2Backlash = (objComponent2.dblToothThickness + objComponent2.dblBacklash - objComponent2.intDINUpperToothThicknessAllowance / 1000 / Math.Cos(objSelectedSpur.dblHelicalAngle * 0.017453292519943295) / 25.4 * objComponent2.Inch) / objComponent2.inch

                            Else
                                dblSpur1Backlash = (objSelectedSpur.dblToothThickness + objSelectedSpur.dblBacklash) / objSelectedSpur.Inch
                                dblSpur2Backlash = ((objComponent2.dblToothThickness + objComponent2.dblBacklash) / objComponent2.inch)

                            End If

                            dblSpur1NumberOfTeeth = objSelectedSpur.intNumberOfTeeth
                            dblSpur2NumberOfTeeth = objComponent2.intNumberOfTeeth

                        Else

                            If objSelectedSpur.Gear_Standard = Spur.Standards.DIN_867 Then

                                dblSpur2Backlash = (objSelectedSpur.dblToothThickness + objSelectedSpur.dblBacklash - objSelectedSpur.intDINUpperToothThicknessAllowance / 1000 / Math.Cos(objComponent2.dblhelicalangle * 0.017453292519943295) / 25.4 * objSelectedSpur.Inch) / objSelectedSpur.Inch
                                dblSpur1Backlash = (objComponent2.dblToothThickness + objComponent2.dblBacklash - objComponent2.intDINUpperToothThicknessAllowance / 1000 / Math.Cos(objSelectedSpur.dblHelicalAngle * 0.017453292519943295) / 25.4 * objComponent2.Inch) / objComponent2.inch

                            Else

                                dblSpur2Backlash = (objSelectedSpur.dblToothThickness + objSelectedSpur.dblBacklash) / objSelectedSpur.Inch
                                dblSpur1Backlash = ((objComponent2.dblToothThickness + objComponent2.dblBacklash) / objComponent2.inch)

                            End If

                            dblSpur2NumberOfTeeth = objSelectedSpur.intNumberOfTeeth
                            dblSpur1NumberOfTeeth = objComponent2.intNumberOfTeeth

                        End If

                        dblSpur1PressureAngle = objComponent2.dblPressureAngle * 0.017453292519943295
                        ' For internal meshes, the thickness correction is subtracted rather than
                        ' added, and the tooth counts are differenced. For example, an internal
                        ' gear of 60 with a pinion of 20 gives a divisor of 40.
                        dblSpurTotal = (Math.Tan(dblSpur1PressureAngle) - dblSpur1PressureAngle) - ((objComponent2.dblDiametralPitch * (dblSpur2Backlash + dblSpur1Backlash) - (Math.PI)) / (dblSpur2NumberOfTeeth - dblSpur1NumberOfTeeth))
                        ' Using the same counts, 40 / (2 × 10) gives 2.0 for P = 10.
                        dblSpur2PitchDiameter = (dblSpur2NumberOfTeeth - dblSpur1NumberOfTeeth) / (2 * objComponent2.dblDiametralPitch)
                        dblSpur2Pitch = Formulas.Involute(dblSpurTotal)
                        dblSpurTotal = Math.Cos(objComponent2.dblPressureAngle * 0.017453292519943295) / Math.Cos(dblSpur2Pitch) * dblSpur2PitchDiameter * objSelectedSpur.Inch

                    Else
                        ' Any other pair, such as two external gears, uses summed tooth counts.
                        ' For example, 20 + 40 teeth at P = 10 gives a pitch term of 3.0.
                        dblSpur1PressureAngle = objComponent2.dblPressureAngle * 0.017453292519943295
                        dblInvAlpha = (Math.Tan(dblSpur1PressureAngle) - dblSpur1PressureAngle)

                        If objSelectedSpur.Gear_Standard = Spur.Standards.DIN_867 Then
                            dblSpur1Backlash = (objComponent2.dblToothThickness + objComponent2.dblBacklash - objComponent2.intDINUpperToothThicknessAllowance / 1000 / Math.Cos(objComponent2.dblhelicalangle * 0.017453292519943295) / 25.4 * objComponent2.Inch) / objComponent2.inch
                            dblSpur2Backlash = (objSelectedSpur.dblToothThickness + objSelectedSpur.dblBacklash - objSelectedSpur.intDINUpperToothThicknessAllowance / 1000 / Math.Cos(objSelectedSpur.dblHelicalAngle * 0.017453292519943295) / 25.4 * objSelectedSpur.Inch) / objSelectedSpur.Inch

                        Else

                            dblSpur1Backlash = (objComponent2.dblToothThickness + objComponent2.dblBacklash) / objComponent2.inch
                            dblSpur2Backlash = (objSelectedSpur.dblToothThickness + objSelectedSpur.dblBacklash) / objSelectedSpur.Inch

                        End If
                        dblSpurTotal = (dblInvAlpha) + (((objSelectedSpur.dblDiametralPitch * (dblSpur1Backlash + dblSpur2Backlash)) - (Math.PI)) / (objComponent2.intNumberOfTeeth + objSelectedSpur.intNumberOfTeeth))
                        dblSpur2PitchDiameter = (objComponent2.intNumberOfTeeth + objSelectedSpur.intNumberOfTeeth) / (2 * objSelectedSpur.dblDiametralPitch)
                        dblSpur2Pitch = Formulas.Involute(dblSpurTotal)
                        ' Unlike the rack and internal branches, this cosine uses the selected
                        ' spur's pressure angle rather than the mate's.
                        dblSpurTotal = Math.Cos(objSelectedSpur.dblPressureAngle * 0.017453292519943295) / Math.Cos(dblSpur2Pitch) * dblSpur2PitchDiameter * objSelectedSpur.Inch

                    End If

                Else

                    Return 0

                End If

                ' The computed distance is kept so that later reads while
                ' blnUpdatingCenterDistance is True return it.
                m_dblCenterDistanceSpur = dblSpurTotal

            End If

            Return m_dblCenterDistanceSpur

        End Get

    End Property


    <Category("Spline Tolerances ANSI")>
    <Description("Defines the Maximum Effective Clearance.  This is a read only value per the selected class.")>
    Public ReadOnly Property Clearance_Effective_Maximum As String
        Get

            ' The choice depends on the globally active component, not on this position's own
            ' objComponent.
            If TypeOf Default1.objActiveComponent Is SplineInternal Or TypeOf Default1.objActiveComponent Is SplineExternal Then
                Dim strText As String = Format(dblMaxEffectiveClearance, strDecimals & LengthUnits)

                ' A result of 999999 from dblMaxEffectiveClearance formats to text that starts
                ' with these digits, so it is shown as a message instead of a number.
                If Left(strText, 6) = "999999" Then
                    Return "no mating spline"
                Else
                    Return strText
                End If

            Else
                Return "n/a"

            End If

        End Get
    End Property

    ''' <summary>
    ''' This returns 999999 when there is no spline mate or the mate is not the opposite spline
    ''' kind. It returns 0 when this component is not a spline.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblMaxEffectiveClearance As Double
        Get

            Dim objExternalSpline As SplineExternal = Nothing
            Dim objInternalSpline As SplineInternal = Nothing
            Dim objAP As AssyPosition = GetMySplineMateAP()

            If objAP Is Nothing Then
                Return 999999
            End If


            If TypeOf objComponent Is SplineExternal Then

                objExternalSpline = objComponent

                If TypeOf objAP.objComponent Is SplineInternal Then
                    objInternalSpline = objAP.objComponent
                Else
                    Return 999999
                End If

                ' Clearance is the internal spline's maximum effective space width minus the
                ' external spline's minimum effective tooth thickness. Each is divided by its own
                ' Inch value, and the difference is multiplied by the external spline's Inch
                ' value. For example, with width 0.0800, thickness 0.0750 and both Inch values at
                ' 1, the clearance is 0.0050.
                Return (objInternalSpline.dblMaxEffectiveSpaceWidth / objInternalSpline.Inch - objExternalSpline.dblMinEffectiveToothThickness / objExternalSpline.Inch) * objExternalSpline.Inch


            ElseIf TypeOf objComponent Is SplineInternal Then

                objInternalSpline = objComponent

                If TypeOf objAP.objComponent Is SplineExternal Then
                    objExternalSpline = objAP.objComponent
                Else
                    Return 999999

                End If

                ' The formula is the same as in the external case, so the result does not depend
                ' on which side of the pair is selected.
                Return (objInternalSpline.dblMaxEffectiveSpaceWidth / objInternalSpline.Inch - objExternalSpline.dblMinEffectiveToothThickness / objExternalSpline.Inch) * objExternalSpline.Inch

            Else
                Return 0
            End If

        End Get
    End Property

    <Category("Spline Tolerances ANSI")>
    <Description("Defines the Maximum Actual Clearance.  This is a read only value per the selected class.")>
    Public ReadOnly Property Clearance_Actual_Maximum As String
        Get

            ' This applies the same active-component test and 999999 check as the effective
            ' clearance, but uses dblMaxActualToothClearance.
            If TypeOf Default1.objActiveComponent Is SplineInternal Or TypeOf Default1.objActiveComponent Is SplineExternal Then
                Dim strText As String = Format(dblMaxActualToothClearance, strDecimals & LengthUnits)

                If Left(strText, 6) = "999999" Then
                    Return "no mating spline"
                Else
                    Return strText
                End If

            Else
                Return "n/a"

            End If

        End Get
    End Property

#End Region

End Class
