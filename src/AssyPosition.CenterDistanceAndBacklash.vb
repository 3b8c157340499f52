' Computes and exposes spur-mesh center-distance and backlash values for an assembly position,
' reading the pinion (objSpurGear1), the gear (objSpurGear2) and the gear's assembly data
' (objAPSpurGear2) from the shared DefaultGTX object. dblLPSTC walks the line of action between
' the two base circles and returns twice the radial distance to a chosen point on it. The display
' properties turn text into numbers with ExtractLinearValue, and they set IsDirty only when the
' stored value changes. The backlash and arc-minute properties are both computed from
' dblCenterDistanceExtension, so setting either one rewrites the extension. The
' Center_Distance_Actual setter guards against re-entry with gear 2's blnUpdatingCenterDistance
' flag and asks the user how to absorb the change.
Imports System.ComponentModel
Imports System.Math
Imports GearTrax.OrderedPropertyGrid

Partial Public Class AssyPosition

#Region "Private Variables"
#End Region

#Region "Properties"

#Region "Spur"

#Region "Center Distance"

#Region "Properties - Normal"

    ''' <summary>
    ''' Lays out the points of the line of action as distances from the pinion's base-circle
    ''' tangency point and returns them through the ByRef C1 to C6 and Z. With 20/40 teeth,
    ''' diametral pitch 10, 20 degrees and a 3.0 center distance, it gives C1 0.0891, C2 0.2766, C3
    ''' 0.3420, C4 0.3843, C5 0.5718, C6 1.0261 and Z 0.4827. The return value is a diameter: the
    ''' pinion one through C2, or the gear one through C4.
    ''' </summary>
    Public Function dblLPSTC(blnPinion As Boolean, ByRef C1 As Double,
                                ByRef C2 As Double, ByRef C3 As Double, ByRef C4 As Double, ByRef C5 As Double,
                                ByRef C6 As Double, ByRef Z As Double) As Double

        Dim a As Short,
            dblTransmissionRatio As Double,
            dblSpurBasePitchRadius As Double,
            dblSpurBasePressureAngle As Double,
            dblSpurWorkingPressureAngle As Double,
            dblSpurBasePitchRadiusRH As Double,
            dblSpurBasePitchRadiusRHX As Double,
            dblSpurBaseCircularPitch As Double,
            dblCenterDistanceWorking As Double,
            dblAngularDisplacement As Double,
            dblSpurBaseCircularPitchDisp As Double,
            Rd As Object,
            Rf As Double

        ' The working pressure angle from objAPSpurGear2 is overwritten two lines below before
        ' anything reads it.
        dblSpurWorkingPressureAngle = DefaultGTX.objAPSpurGear2.dblWorkingPressureAngle(
                                      DefaultGTX.objAPSpurGear2, DefaultGTX.objAPSpurGear1)

        ' The pinion tooth count divides both the ratio and the base pitch, so zero teeth gives an
        ' infinite or NaN result rather than an exception.
        a = DefaultGTX.objSpurGear1.intNumberOfTeeth
        ' Example: 40 / 20 = 2.
        dblTransmissionRatio = DefaultGTX.objSpurGear2.intNumberOfTeeth / a    'transmission ratio
        dblSpurBasePitchRadius = DefaultGTX.objSpurGear1.dblPitchDiameter / 2
        dblSpurBasePressureAngle = DefaultGTX.objSpurGear2.dblPressureAngle * d2r  'gear 2 pressure angle
        ' Atan(Tan(x) / 1.0) returns x for angles between -90 and 90 degrees, so this is gear 2's
        ' pressure angle in radians, and the base radius below uses it.
        dblSpurWorkingPressureAngle = Atan(Tan(DefaultGTX.objSpurGear2.dblPressureAngle * d2r) / 1.0)
        ' Pinion base radius. Example: a pitch radius of 1.0 at 20 degrees gives 0.9397.
        dblSpurBasePitchRadiusRH =
            dblSpurBasePitchRadius * Cos(dblSpurWorkingPressureAngle) 'P16

        ' Gear base radius, found by scaling the pinion base radius by the tooth ratio (0.9397 * 2
        ' = 1.8794). This holds because both gears share one base pitch.
        dblSpurBasePitchRadiusRHX = dblSpurBasePitchRadiusRH * dblTransmissionRatio
        dblCenterDistanceWorking =
            DefaultGTX.objAPSpurGear2.dblCenterDistanceActual 'gear ctr dist act P29
        ' This is the operating pressure angle. An external mesh uses the sum of the base radii
        ' over the center distance (2.8191 / 3.0 gives 20 degrees); an internal mesh uses their
        ' difference.
        If DefaultGTX.objSpurGear2.External_Internal_Rack = Spur.ExternalInternalRack.External _
        Then dblAngularDisplacement = Formulas.ArcCos((dblSpurBasePitchRadiusRHX +
                                 dblSpurBasePitchRadiusRH) / dblCenterDistanceWorking) _
        Else dblAngularDisplacement = Formulas.ArcCos((dblSpurBasePitchRadiusRHX -
                                 dblSpurBasePitchRadiusRH) / dblCenterDistanceWorking) 'P18

        ' Base pitch of the pinion: 2 * pi * 0.9397 / 20 = 0.2952.
        dblSpurBaseCircularPitch = dblTwoPi * dblSpurBasePitchRadiusRH / a
        ' This compares the base pitch from the diametral pitch with the one from the base radius;
        ' when they agree the ratio is 1 and the angle is 0.
        dblSpurBaseCircularPitchDisp = Formulas.ArcCos(pi * Cos(dblSpurBasePressureAngle) /
                                       DefaultGTX.objSpurGear2.dblDiametralPitch / dblSpurBaseCircularPitch) 'P19
        ' Contact ends at the gear's tip circle. For an internal gear the tips point inward, so
        ' the minor diameter is used instead of the major one.
        If DefaultGTX.objSpurGear2.External_Internal_Rack = Spur.ExternalInternalRack.External _
        Then Rd = DefaultGTX.objSpurGear2.dblMajorDiameterForLineOfAction / 2.0 _
        Else Rd = DefaultGTX.objSpurGear2.dblMinorDiameter / 2.0
        ' Pinion outside radius along the line of action. Example: 1.1 for a 0.1 addendum.
        Rf = DefaultGTX.objSpurGear1.dblMajorDiameterForLineOfAction / 2 'P43

        ' Distance to the pitch point at the nominal pressure angle: 0.9397 * tan 20 degrees =
        ' 0.3420.
        C3 = dblSpurBasePitchRadiusRH * Tan(dblSpurBasePressureAngle) 'P21
        ' Point where the pinion tip circle crosses the line of action: sqrt(1.21 - 0.8830) =
        ' 0.5718. Rf must be at least the base radius, or the power yields NaN.
        C5 = (Rf ^ 2 - dblSpurBasePitchRadiusRH ^ 2) ^
             0.5 'P41  square root of the outside radius of the pinion squared minus the pinion base radius (RH) squared
        ' One base pitch back from the end of contact: 0.5718 - 0.2952 = 0.2766.
        C2 = C5 - dblSpurBaseCircularPitch 'P42
        ' Full tangent length between the two base circles: 3.0 * sin 20 degrees = 1.0261.
        C6 = dblCenterDistanceWorking * Sin(dblAngularDisplacement) 'P43
        ' Start of contact where the gear tip circle meets the line. For an external gear this is
        ' 1.0261 - sqrt(4.41 - 3.5321) = 0.0891. For an internal gear the sign is flipped, and the
        ' root term swaps operands when Rd is inside the base circle so the square root stays
        ' real.
        If DefaultGTX.objSpurGear2.External_Internal_Rack = Spur.ExternalInternalRack.External _
        Then C1 = C6 - (Rd ^ 2 - dblSpurBasePitchRadiusRHX ^ 2) ^ 0.5 _
        Else If Rd > dblSpurBasePitchRadiusRHX _
             Then C1 = -(C6 - (Rd ^ 2 - dblSpurBasePitchRadiusRHX ^ 2) ^ 0.5) _
             Else C1 = -(C6 - (dblSpurBasePitchRadiusRHX ^ 2 - Rd ^ 2) ^ 0.5) 'Equation 2-29 P14

        ' One base pitch past the start of contact: 0.0891 + 0.2952 = 0.3843.
        C4 = C1 + dblSpurBaseCircularPitch 'P44
        ' Length of action from start to end of contact: 0.5718 - 0.0891 = 0.4827. Divided by the
        ' base pitch this gives about 1.64 teeth in contact.
        Z = C5 - C1 'P45

        'Function returns the largest value of the length of path of contact
        'thus starting point is when the addendum of the gear 1 touches gear 2 and goes to the point when
        'the addendum and fillet of gear 2 pass the Pitch point
        Dim m As Double = 0.0
        ' Pythagoras from the relevant center. For the pinion, sqrt(0.9397^2 + 0.2766^2) = 0.9795.
        ' For the gear, the C4 point is measured from the gear's tangency end, so sqrt(1.8794^2 +
        ' 0.6418^2) = 1.986.
        If blnPinion Then m = Math.Sqrt(dblSpurBasePitchRadiusRH ^ 2 + C2 ^ 2) Else _
            m = Math.Sqrt(dblSpurBasePitchRadiusRHX ^ 2 + (C6 - C4) ^ 2)

        ' Doubling the radius gives a diameter: 1.959 for the pinion and 3.972 for the gear in the
        ' example.
        dblLPSTC = m * 2

    End Function

#End Region

    ''' <summary>
    ''' The lock flag reads False for any non-Spur component, but the setter stores the value
    ''' whatever the component type.
    ''' </summary>
    <Category("Spur")>
    <PropertyOrder(200)>
    <Description("The theoretical distance between the centers of a pair of gears accounting for any change to the " _
                 & "addendum modification.")>
    Public Property Center_Distance_Locked As Boolean
        Get
            If TypeOf objComponent Is Spur Then
                Return blnCenterDistanceLocked
            Else
                Return False
            End If

        End Get
        Set
            blnCenterDistanceLocked = value
        End Set
    End Property

    ''' <summary>
    ''' The extension is stored apart from the calculated center distance. The backlash and
    ''' arc-minute properties below both derive from it.
    ''' </summary>
    <Category("Spur")>
    <PropertyOrder(202)>
    <Description("Center Distance Extension is a manually added value that extends the center distance of a " _
                 & "pair of gears.  This does not effect the geometry of either gear in the pair.  The mesh may " _
                 & "not be displayed precisely.")>
    Public Property Center_Distance_Extension As String
        Get
            If TypeOf objComponent Is Spur Then

                ' The format string is the decimal pattern with the unit text appended, so the
                ' unit shows in the displayed value.
                Return Format(dblCenterDistanceExtension, strDecimals & LengthUnits)

            Else
                Return "n/a"
            End If
        End Get
        Set(value As String)
            Dim dblValue As Double,
                bln As Boolean

            ' bln reports whether the text parsed. On failure the stored extension is left
            ' unchanged.
            Call ExtractLinearValue(value, dblValue, 4, LengthUnits, bln)

            If bln Then
                ' IsDirty is raised only on a real change, so re-entering the same value does not
                ' mark the assembly modified.
                If dblCenterDistanceExtension <> dblValue Then IsDirty = True
                dblCenterDistanceExtension = dblValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter either stores the value directly or, when the lock checkbox is clear, converts
    ''' the requested center distance into addendum-modification changes that the user picks in a
    ''' dialog.
    ''' </summary>
    <Category("Spur")>
    <PropertyOrder(201)>
    <Description("Center Distance Actual is the sum of the Center Distance and the Center Distance Extension.")>
    Public Property Center_Distance_Actual As String
        Get
            If TypeOf objComponent Is Spur Then

                Return Format(dblCenterDistanceActual, strDecimals & LengthUnits)

            Else
                Return "n/a"
            End If
        End Get
        Set(value As String)
            ' Outside PRO mode the setter shows the message and returns before any parsing or
            ' state change.
            If DefaultGTX.PROMode = False Then
                MessageBox.Show("This feature is only available in the GearTraxPRO version.",
                                          "GearTrax",
                                          MessageBoxButtons.OK)

                Exit Property
            End If

            Dim dblValue As Double, bln As Boolean

            ' With no mate type the setter does nothing, including no IsDirty update.
            If Mate_Type <> MateType.None Then
                ' Re-entry guard: while gear 2 is already applying a center-distance change, a
                ' nested set is ignored.
                If DefaultGTX.objSpurGear2.blnUpdatingCenterDistance Then Exit Property

                Call ExtractLinearValue(value, dblValue, 4, LengthUnits, bln)

                If bln Then
                    ' The third checkbox of colSpurExpCenterDist picks the path. When it is
                    ' checked, the typed value is stored as the actual center distance and no gear
                    ' geometry is touched.
                    If CType(colSpurExpCenterDist(2), CheckBoxKC).Checked = True Then
                        If dblCenterDistanceActual <> dblValue Then IsDirty = True
                        dblCenterDistanceActual = dblValue
                    Else
                        ' The flag is set before the gear coefficients change so that any setter
                        ' they trigger returns at the guard above. Every exit below clears it
                        ' again.
                        DefaultGTX.objSpurGear2.blnUpdatingCenterDistance = True

                        If bln = False Or DefaultGTX.objSpurGear1 Is Nothing Then

                            DefaultGTX.objSpurGear2.blnUpdatingCenterDistance = False

                            Exit Property

                        End If

                        ' TestCenterDistance returns the total addendum-modification change needed
                        ' to reach dblValue with the current pair.
                        Dim _AddModDiff As Double = Formulas.TestCenterDistance(DefaultGTX.objSpurGear2,
                                                            DefaultGTX.objSpurGear1, dblValue)

                        ' Changes outside plus or minus 1.5 are rejected, and the existing
                        ' coefficients stay as they were.
                        If (_AddModDiff < -1.5 Or _AddModDiff > 1.5) Then

                            MessageBox.Show("Value is too large or too small for current settings.",
                                            "GearTrax",
                                            MessageBoxButtons.OK,
                                            MessageBoxIcon.Information)

                            DefaultGTX.objSpurGear2.dblAddModCoef = DefaultGTX.objSpurGear2.dblAddModCoef

                            DefaultGTX.objSpurGear2.blnUpdatingCenterDistance = False
                            Exit Property

                        End If

                        ' The dialog's radio buttons choose how the change is applied. Because
                        ' blnResult is True, each ElseIf branch runs when its button is checked,
                        ' and the Keep branch changes nothing.
                        Dim res As frmCenterDistance = New frmCenterDistance

                        res.ShowDialog()

                        Dim blnResult As Boolean = True

                        If blnResult = res.rbKeep.Checked Then

                        ElseIf blnResult = res.rbBalance.Checked Then

                            ' AddMod is the pinion's current coefficient plus the required change.
                            ' It is held as Single, so it loses precision against the Double
                            ' coefficients.
                            Dim dblRatio As Double,
                                AddMod As Single = _AddModDiff + DefaultGTX.objSpurGear1.dblAddModCoef

                            ' The smaller-toothed gear gets one third of (1 - 1/ratio) plus its
                            ' share of AddMod, and the other gear gets the rest, so the pair still
                            ' sums to AddMod. Example: 40/20 teeth with AddMod 0.3 gives the
                            ' pinion 1/3 * 0.5 + 0.3/3 = 0.2667 and the gear 0.0333.
                            If DefaultGTX.objSpurGear2.intNumberOfTeeth > DefaultGTX.objSpurGear1.intNumberOfTeeth Then
                                dblRatio = DefaultGTX.objSpurGear2.intNumberOfTeeth / DefaultGTX.objSpurGear1.intNumberOfTeeth
                                DefaultGTX.objSpurGear1.dblAddModCoef =
                                    1.0 / 3 * (1 - 1.0 / dblRatio) + AddMod / (1 + dblRatio)
                                DefaultGTX.objSpurGear2.dblAddModCoef =
                                    AddMod - DefaultGTX.objSpurGear1.dblAddModCoef
                            Else
                                dblRatio = DefaultGTX.objSpurGear1.intNumberOfTeeth / DefaultGTX.objSpurGear2.intNumberOfTeeth
                                DefaultGTX.objSpurGear2.dblAddModCoef =
                                    1.0 / 3 * (1 - 1.0 / dblRatio) + AddMod / (1 + dblRatio)
                                DefaultGTX.objSpurGear1.dblAddModCoef =
                                    AddMod - DefaultGTX.objSpurGear2.dblAddModCoef
                            End If
                        ElseIf blnResult = res.rbAddModPinionOnly.Checked Then
                            ' Only the pinion is changed; gear 2's coefficient is subtracted so
                            ' that the change lands on the pinion alone.
                            DefaultGTX.objSpurGear1.dblAddModCoef = _AddModDiff + DefaultGTX.objSpurGear1.dblAddModCoef - DefaultGTX.objSpurGear2.dblAddModCoef
                        ElseIf blnResult = res.rbAddModGearOnly.Checked Then
                            ' The gear's coefficient is set to the computed change itself, not
                            ' added to its current value.
                            DefaultGTX.objSpurGear2.dblAddModCoef = _AddModDiff
                        ElseIf blnResult = res.rbCDE.Checked Then
                            ' The center-distance extension option writes the locked center
                            ' distance when the lock checkbox is set. Otherwise it stores the
                            ' difference from the standard spur center distance as the extension.
                            If CType(colSpurExpCenterDist(2), CheckBoxKC).Checked = True Then
                                m_dblCenterDistanceLocked = dblValue
                            Else
                                dblCenterDistanceExtension = dblValue - dblCenterDistanceSpur
                            End If
                        End If
                        ' The dialog is closed and disposed on every path that showed it.
                        res.Close()
                        res.Dispose()

                    End If
                End If

                ' The guard is cleared here for all paths through the Mate_Type block, including
                ' those that did not set it.
                DefaultGTX.objSpurGear2.blnUpdatingCenterDistance = False
                ' This compares against dblValue, which stays 0 when parsing failed.
                If dblCenterDistanceActual <> dblValue Then IsDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display text of the recommended backlash range as "lower - upper". The unit text is appended
    ''' only after the upper value.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property BacklashMesh As String
        Get
            Return Format(dblBacklashMesh(True), strDecimals) & " - " & Format(dblBacklashMesh(False), strDecimals) & LengthUnits
        End Get
    End Property

    ''' <summary>
    ''' Recommended backlash looked up from tables by gear standard. Fine-pitch standards use
    ''' tooth-thickness code and diametral pitch; coarse and stub standards use normal pitch and
    ''' center distance in inches. Table figures are in inches scaled by .Inch. Values off the
    ''' tables give 0, and a tooth-thickness code other than A to D leaves the default 0.
    ''' </summary>
    Public ReadOnly Property dblBacklashMesh(ByVal blnLower As Boolean) As Double
        Get
            With DefaultGTX.objSpurGear2
                'Determine ToothThicknessCode for the gear
                Select Case .Gear_Standard
                    ' Cases are tested top down, so each band covers the range above the previous
                    ' limit. For example, code B at diametral pitch 100 falls in the "<= 120" band
                    ' and gives 0.0015 to 0.003 inch.
                    Case Spur.Standards.Fine_Pitch_Involute_14deg, Spur.Standards.Fine_Pitch_Involute_20deg, Spur.Standards.Fine_Pitch_Involute_25deg

                        Select Case .Code_Tooth_Thickness
                            Case Spur.ToothThicknessCode.A
                                Select Case .dblDiametralPitch
                                    Case Is <= 45
                                        If blnLower Then
                                            dblBacklashMesh = 0.004 * .Inch
                                        Else
                                            dblBacklashMesh = 0.008 * .Inch
                                        End If
                                    Case Is <= 70
                                        If blnLower Then
                                            dblBacklashMesh = 0.003 * .Inch
                                        Else
                                            dblBacklashMesh = 0.007 * .Inch
                                        End If
                                    Case Is <= 90
                                        If blnLower Then
                                            dblBacklashMesh = 0.002 * .Inch
                                        Else
                                            dblBacklashMesh = 0.0055 * .Inch
                                        End If
                                    Case Is <= 200
                                        If blnLower Then
                                            dblBacklashMesh = 0.0015 * .Inch
                                        Else
                                            dblBacklashMesh = 0.003 * .Inch
                                        End If
                                    ' Diametral pitch above 200 has no table entry, so 0 is
                                    ' returned.
                                    Case Else
                                        dblBacklashMesh = 0
                                End Select
                            Case Spur.ToothThicknessCode.B
                                Select Case .dblDiametralPitch
                                    Case Is <= 60
                                        If blnLower Then
                                            dblBacklashMesh = 0.002 * .Inch
                                        Else
                                            dblBacklashMesh = 0.004 * .Inch
                                        End If
                                    Case Is <= 120
                                        If blnLower Then
                                            dblBacklashMesh = 0.0015 * .Inch
                                        Else
                                            dblBacklashMesh = 0.003 * .Inch
                                        End If
                                    Case Is <= 200
                                        If blnLower Then
                                            dblBacklashMesh = 0.001 * .Inch
                                        Else
                                            dblBacklashMesh = 0.002 * .Inch
                                        End If
                                    Case Else
                                        dblBacklashMesh = 0
                                End Select
                            Case Spur.ToothThicknessCode.C
                                Select Case .dblDiametralPitch
                                    Case Is <= 60
                                        If blnLower Then
                                            dblBacklashMesh = 0.001 * .Inch
                                        Else
                                            dblBacklashMesh = 0.002 * .Inch
                                        End If
                                    Case Is <= 120
                                        If blnLower Then
                                            dblBacklashMesh = 0.0007 * .Inch
                                        Else
                                            dblBacklashMesh = 0.0015 * .Inch
                                        End If
                                    Case Is <= 200
                                        If blnLower Then
                                            dblBacklashMesh = 0.0004 * .Inch
                                        Else
                                            dblBacklashMesh = 0.001 * .Inch
                                        End If
                                    Case Else
                                        dblBacklashMesh = 0
                                End Select
                            Case Spur.ToothThicknessCode.D
                                Select Case .dblDiametralPitch
                                    Case Is <= 60
                                        If blnLower Then
                                            dblBacklashMesh = 0.0005 * .Inch
                                        Else
                                            dblBacklashMesh = 0.001 * .Inch
                                        End If
                                    Case Is <= 120
                                        If blnLower Then
                                            dblBacklashMesh = 0.0004 * .Inch
                                        Else
                                            dblBacklashMesh = 0.0008 * .Inch
                                        End If
                                    Case Is <= 200
                                        If blnLower Then
                                            dblBacklashMesh = 0.0002 * .Inch
                                        Else
                                            dblBacklashMesh = 0.0004 * .Inch
                                        End If
                                    Case Else
                                        dblBacklashMesh = 0
                                End Select
                        End Select
                    ' Here the outer band is normal pitch and the inner band is center distance.
                    ' Example: normal pitch 4 and a 25-inch center distance fall in "< 6" and "<=
                    ' 30", giving 0.025 to 0.03 inch.
                    Case Spur.Standards.Coarse_Pitch_Involute_20deg, Spur.Standards.Stub_Involute_20deg,
                         Spur.Standards.Coarse_Pitch_Involute_25deg
                        ' Normal pitch below 0.5 returns 0 before any center-distance lookup.
                        Select Case .dblNormalPitch
                            Case Is < 0.5
                                dblBacklashMesh = 0
                            Case Is < 2
                                ' The center distance is divided by .Inch so that it can be
                                ' compared with the inch limits of the bands.
                                Select Case DefaultGTX.objAPSpurGear2.dblCenterDistanceActual / .Inch
                                    Case Is <= 40
                                        If blnLower Then
                                            dblBacklashMesh = 0.04 * .Inch
                                        Else
                                            dblBacklashMesh = 0.06 * .Inch
                                        End If
                                    Case Is <= 50
                                        If blnLower Then
                                            dblBacklashMesh = 0.05 * .Inch
                                        Else
                                            dblBacklashMesh = 0.07 * .Inch
                                        End If
                                    Case Is <= 80
                                        If blnLower Then
                                            dblBacklashMesh = 0.06 * .Inch
                                        Else
                                            dblBacklashMesh = 0.08 * .Inch
                                        End If
                                    Case Is <= 100
                                        If blnLower Then
                                            dblBacklashMesh = 0.07 * .Inch
                                        Else
                                            dblBacklashMesh = 0.095 * .Inch
                                        End If
                                    Case Is <= 120
                                        If blnLower Then
                                            dblBacklashMesh = 0.08 * .Inch
                                        Else
                                            dblBacklashMesh = 0.11 * .Inch
                                        End If
                                    Case Else
                                        dblBacklashMesh = 0
                                End Select
                            Case Is <= 3.5
                                Select Case DefaultGTX.objAPSpurGear2.dblCenterDistanceActual / .Inch
                                    Case Is <= 30
                                        If blnLower Then
                                            dblBacklashMesh = 0.03 * .Inch
                                        Else
                                            dblBacklashMesh = 0.04 * .Inch
                                        End If
                                    Case Is <= 40
                                        If blnLower Then
                                            dblBacklashMesh = 0.035 * .Inch
                                        Else
                                            dblBacklashMesh = 0.045 * .Inch
                                        End If
                                    Case Is <= 50
                                        If blnLower Then
                                            dblBacklashMesh = 0.04 * .Inch
                                        Else
                                            dblBacklashMesh = 0.055 * .Inch
                                        End If
                                    Case Is <= 80
                                        If blnLower Then
                                            dblBacklashMesh = 0.045 * .Inch
                                        Else
                                            dblBacklashMesh = 0.065 * .Inch
                                        End If
                                    Case Is <= 100
                                        If blnLower Then
                                            dblBacklashMesh = 0.05 * .Inch
                                        Else
                                            dblBacklashMesh = 0.08 * .Inch
                                        End If
                                    Case Else
                                        dblBacklashMesh = 0
                                End Select
                            Case Is < 6
                                Select Case DefaultGTX.objAPSpurGear2.dblCenterDistanceActual / .Inch
                                    Case Is <= 20
                                        If blnLower Then
                                            dblBacklashMesh = 0.02 * .Inch
                                        Else
                                            dblBacklashMesh = 0.03 * .Inch
                                        End If
                                    Case Is <= 30
                                        If blnLower Then
                                            dblBacklashMesh = 0.025 * .Inch
                                        Else
                                            dblBacklashMesh = 0.03 * .Inch
                                        End If
                                    Case Is <= 40
                                        If blnLower Then
                                            dblBacklashMesh = 0.03 * .Inch
                                        Else
                                            dblBacklashMesh = 0.04 * .Inch
                                        End If
                                    Case Is <= 50
                                        If blnLower Then
                                            dblBacklashMesh = 0.035 * .Inch
                                        Else
                                            dblBacklashMesh = 0.05 * .Inch
                                        End If
                                    Case Is <= 80
                                        If blnLower Then
                                            dblBacklashMesh = 0.04 * .Inch
                                        Else
                                            dblBacklashMesh = 0.06 * .Inch
                                        End If
                                    Case Else
                                        dblBacklashMesh = 0
                                End Select
                            Case Is < 10
                                Select Case DefaultGTX.objAPSpurGear2.dblCenterDistanceActual / .Inch
                                    Case Is <= 10
                                        If blnLower Then
                                            dblBacklashMesh = 0.01 * .Inch
                                        Else
                                            dblBacklashMesh = 0.02 * .Inch
                                        End If
                                    Case Is <= 20
                                        If blnLower Then
                                            dblBacklashMesh = 0.015 * .Inch
                                        Else
                                            dblBacklashMesh = 0.025 * .Inch
                                        End If
                                    Case Is <= 30
                                        If blnLower Then
                                            dblBacklashMesh = 0.02 * .Inch
                                        Else
                                            dblBacklashMesh = 0.03 * .Inch
                                        End If
                                    Case Is <= 40
                                        If blnLower Then
                                            dblBacklashMesh = 0.025 * .Inch
                                        Else
                                            dblBacklashMesh = 0.035 * .Inch
                                        End If
                                    Case Is <= 50
                                        If blnLower Then
                                            dblBacklashMesh = 0.03 * .Inch
                                        Else
                                            dblBacklashMesh = 0.04 * .Inch
                                        End If
                                    Case Else
                                        dblBacklashMesh = 0
                                End Select
                            Case Is < 20
                                Select Case DefaultGTX.objAPSpurGear2.dblCenterDistanceActual / .Inch
                                    Case Is <= 5
                                        If blnLower Then
                                            dblBacklashMesh = 0.005 * .Inch
                                        Else
                                            dblBacklashMesh = 0.015 * .Inch
                                        End If
                                    Case Is <= 10
                                        If blnLower Then
                                            dblBacklashMesh = 0.01 * .Inch
                                        Else
                                            dblBacklashMesh = 0.02 * .Inch
                                        End If
                                    Case Is <= 20
                                        If blnLower Then
                                            dblBacklashMesh = 0.01 * .Inch
                                        Else
                                            dblBacklashMesh = 0.02 * .Inch
                                        End If
                                    Case Else
                                        dblBacklashMesh = 0
                                End Select
                            ' Normal pitch of 20 or more is off the table and gives 0.
                            Case Else
                                dblBacklashMesh = 0
                        End Select
                    ' Any other gear standard has no table and gives 0.
                    Case Else
                        dblBacklashMesh = 0
                End Select
            End With
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Read-only; shows the calculated center distance without the extension, or "n/a" for non-Spur
    ''' components.
    ''' </summary>
    <Category("Spur")>
    <PropertyOrder(205)>
    <Description("Center Distance Standard is the calculated center distance for a pair of gears not " _
                 & "including any center distance extension.")>
    Public ReadOnly Property Center_Distance_Standard As String
        Get
            If TypeOf objComponent Is Spur Then

                Return Format(dblCenterDistanceCalculated, strDecimals & LengthUnits)

            Else
                Return "n/a"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Backlash and extension are tied by backlash = 2 * extension * tan(pressure angle). The
    ''' getter and setter apply that relation in opposite directions.
    ''' </summary>
    <Category("Spur")>
    <PropertyOrder(203)>
    <Description("Center Distance Extension Backlash is the result of adding a value to the " _
                 & "Center Distance Extension.  The backlash value is approximate.")>
    Public Property Center_Distance_Extension_Backlash As String
        Get
            If TypeOf objComponent Is Spur Then

                'Backlash
                Return Format(dblCenterDistanceExtensionBacklash, strDecimals & LengthUnits)

            Else
                Return "n/a"
            End If
        End Get
        Set(value As String)
            Dim d As Double, b As Boolean

            Call ExtractLinearValue(value, d, 4, LengthUnits, b)

            If b Then
                ' The setter expects objComponent to be a Spur; CType throws an
                ' InvalidCastException for any other type.
                Dim objSpur As Spur = CType(objComponent, Spur)
                If (dblCenterDistanceExtensionBacklash <> d) Then
                    IsDirty = True
                End If
                ' Inverse of the getter's formula. Example: backlash 0.00728 at 20 degrees (tan
                ' 0.364) stores an extension of 0.01.
                dblCenterDistanceExtension = d / Tan(objSpur.dblPressureAngle * d2r) / 2
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns 0 for non-Spur components; otherwise 2 * extension * tan(pressure angle).
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblCenterDistanceExtensionBacklash As Double
        Get
            If TypeOf objComponent Is Spur Then
                Dim objSpur As Spur = CType(objComponent, Spur)
                Return dblCenterDistanceExtension * Tan(objSpur.dblPressureAngle * d2r) * 2
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' The arc-minute value is the backlash seen as an angle at the pitch circle. The setter
    ''' converts it back into an extension through the same backlash relation.
    ''' </summary>
    <Category("Spur")>
    <PropertyOrder(204)>
    <Description("Backlash Arc Minute from assembly. One arc minute = 1/60 of a degree.  " _
                 & "The backlash value is approximate.")>
    Public Property Center_Distance_Extension_Backlash_Arc_Minute As String
        Get
            If TypeOf objComponent Is Spur Then
                'Backlash
                Return Format(dblCenterDistanceExtensionBacklashArcMinute, strDecimals)

            Else
                Return "n/a"
            End If
        End Get
        Set(value As String)
            Dim d As Double, b As Boolean, offset As Double

            Call ExtractLinearValue(value, d, 4, LengthUnits, b)

            If b Then
                Dim objSpur As Spur = CType(objComponent, Spur)
                ' Inverse of the getter: d / 120 degrees gives the half angle, and its tangent
                ' times the pitch diameter gives the backlash.
                offset = Tan(d / 120 * d2r) * objSpur.dblPitchDiameter
                If dblCenterDistanceExtension <> offset / Tan(objSpur.dblPressureAngle * d2r) / 2 Then IsDirty = True
                dblCenterDistanceExtension = offset / Tan(objSpur.dblPressureAngle * d2r) / 2
            End If
        End Set
    End Property

    ''' <summary>
    ''' Angular backlash in arc minutes. atan(backlash / pitch diameter) is half the angle the
    ''' backlash subtends at the pitch radius, and multiplying by 60 and by 2 gives the factor 120.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblCenterDistanceExtensionBacklashArcMinute As Double
        Get
            If TypeOf objComponent Is Spur Then
                Dim objSpur As Spur = CType(objComponent, Spur)
                ' A zero or negative pitch diameter returns 0 instead of dividing.
                If objSpur.dblPitchDiameter > 0 Then
                    ' Example: backlash 0.00728 on a 2.0 pitch diameter gives atan(0.00364) =
                    ' 0.2086 degrees, times 120 = 25.0 arc minutes.
                    Return Atan(dblCenterDistanceExtensionBacklash / objSpur.dblPitchDiameter) / d2r * 120
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        End Get
    End Property


#End Region

#End Region

End Class
