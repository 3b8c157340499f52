' Supplies the pitch-dependent dimensions a GearBelt pulley needs for modelling: profile sizes for
' the tooth gaps, flange placement and flange-tip geometry, the turned blank diameter, the belt
' widths offered for a pitch, and DIN 7721 pitch diameters. Almost every member switches on
' Belt_Pitch and returns a constant or formula scaled by the Inch factor, so all results share one
' length unit. Several members chain: dblBlankOD adds dblPitchToOD, dblBW for DIN 7721 pitches
' uses dblBr, and dblFlangeTipAtOutside builds on dblFlangeTipAtOD, which in turn uses
' dblFlangeInset. Every getter recomputes from the current pulley state on each read, so results
' follow changes to pitch, tooth count, widths and flange settings without any refresh step.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Math
Imports GearTrax.FastenerFunctions
Imports GearTrax.SolidWorksGlobalVariables

Partial Public Class GearBelt
    Inherits HubBore

    ''' <summary>
    ''' Per-pitch thickness constant for the tooth profile; Browsable(False) keeps it, like every
    ''' property here, out of a property grid. Inch-pitch belts give inch values directly, while
    ''' metric belts give millimetres divided by 25.4, then scaled by Inch like the rest.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblThk_StraightSidesCutsNotUsed As Double
        Get
            ' Each case assigns the property's own name, which acts as a local result variable,
            ' and the getter returns it after the Select. HTS and HTD share values at 8mm (0.054
            ' in) and at 14mm (0.104 in).
            Select Case Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in
                    dblThk_StraightSidesCutsNotUsed = 0.025 * Inch
                Case BeltPitch.XXL_Pitch_0_0816in
                    dblThk_StraightSidesCutsNotUsed = 0.02 * Inch
                Case BeltPitch.XL_Pitch_0_200in
                    dblThk_StraightSidesCutsNotUsed = 0.065 * Inch
                Case BeltPitch.L_Pitch_0_375in
                    dblThk_StraightSidesCutsNotUsed = 0.105 * Inch
                Case BeltPitch.H_Pitch_0_500in
                    dblThk_StraightSidesCutsNotUsed = 0.12 * Inch
                Case BeltPitch.XH_Pitch_0_875in
                    dblThk_StraightSidesCutsNotUsed = 0.281 * Inch
                Case BeltPitch.HTS_8mm
                    dblThk_StraightSidesCutsNotUsed = 0.054 * Inch
                Case BeltPitch.HTS_14mm
                    dblThk_StraightSidesCutsNotUsed = 0.104 * Inch
                Case BeltPitch.HTD_3mm
                    dblThk_StraightSidesCutsNotUsed = 0.02 * Inch
                Case BeltPitch.HTD_5mm
                    dblThk_StraightSidesCutsNotUsed = 0.045 * Inch
                Case BeltPitch.HTD_8mm
                    dblThk_StraightSidesCutsNotUsed = 0.054 * Inch
                Case BeltPitch.HTD_14mm
                    dblThk_StraightSidesCutsNotUsed = 0.104 * Inch
                Case BeltPitch.T_2_5_Form_SE_DIN_7721
                    ' Example: T2.5 SE gives 0.75 / 25.4 = 0.029528 in before the Inch factor.
                    dblThk_StraightSidesCutsNotUsed = 0.75 / 25.4 * Inch
                Case BeltPitch.T_5_Form_SE_DIN_7721
                    dblThk_StraightSidesCutsNotUsed = 1.25 / 25.4 * Inch
                Case BeltPitch.T_10_Form_SE_DIN_7721
                    dblThk_StraightSidesCutsNotUsed = 2.6 / 25.4 * Inch
                Case BeltPitch.T_20_Form_SE_DIN_7721
                    dblThk_StraightSidesCutsNotUsed = 5.2 / 25.4 * Inch
                Case BeltPitch.T_2_5_Form_N_DIN_7721
                    dblThk_StraightSidesCutsNotUsed = 1 / 25.4 * Inch
                Case BeltPitch.T_5_Form_N_DIN_7721
                    dblThk_StraightSidesCutsNotUsed = 1.95 / 25.4 * Inch
                Case BeltPitch.T_10_Form_N_DIN_7721
                    dblThk_StraightSidesCutsNotUsed = 3.4 / 25.4 * Inch
                Case BeltPitch.T_20_Form_N_DIN_7721
                    dblThk_StraightSidesCutsNotUsed = 6 / 25.4 * Inch

                ' Gates GT sizes reuse DIN 7721 figures: 2mm and 3mm share 0.75 mm, 5mm takes 1.25
                ' mm, 8mm takes 2.6 mm, and both 14mm sizes take 6 mm.
                Case BeltPitch.Gates_PowerGrip_GT_2mm
                    dblThk_StraightSidesCutsNotUsed = 0.75 / 25.4 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_3mm
                    dblThk_StraightSidesCutsNotUsed = 0.75 / 25.4 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_5mm
                    dblThk_StraightSidesCutsNotUsed = 1.25 / 25.4 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_8mm
                    dblThk_StraightSidesCutsNotUsed = 2.6 / 25.4 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_14mm
                    dblThk_StraightSidesCutsNotUsed = 6 / 25.4 * Inch
                Case BeltPitch.Gates_PolyChain_GT_8mm
                    dblThk_StraightSidesCutsNotUsed = 2.6 / 25.4 * Inch
                Case BeltPitch.Gates_PolyChain_GT_14mm
                    dblThk_StraightSidesCutsNotUsed = 6 / 25.4 * Inch

                ' Any pitch without its own case, including Gates PowerGrip GT 20mm, which
                ' BeltWidths does list, falls back to the XL value of 0.065 in.
                Case Else
                    dblThk_StraightSidesCutsNotUsed = 0.065 * Inch
            End Select
            Return dblThk_StraightSidesCutsNotUsed
        End Get

    End Property

    ''' <summary>
    ''' Width constant for the DIN 7721 T-series profiles only, with separate SE and N values for
    ''' each pitch; dblBW starts from this value before narrowing it by the flank taper.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblBr As Double
        Get
            Select Case Belt_Pitch
                Case BeltPitch.T_2_5_Form_SE_DIN_7721
                    dblBr = 1.75 / 25.4 * Inch
                Case BeltPitch.T_5_Form_SE_DIN_7721
                    dblBr = 2.96 / 25.4 * Inch
                Case BeltPitch.T_10_Form_SE_DIN_7721
                    dblBr = 6.02 / 25.4 * Inch
                Case BeltPitch.T_20_Form_SE_DIN_7721
                    dblBr = 11.65 / 25.4 * Inch
                Case BeltPitch.T_2_5_Form_N_DIN_7721
                    dblBr = 1.83 / 25.4 * Inch
                Case BeltPitch.T_5_Form_N_DIN_7721
                    dblBr = 3.32 / 25.4 * Inch
                Case BeltPitch.T_10_Form_N_DIN_7721
                    dblBr = 6.57 / 25.4 * Inch
                Case BeltPitch.T_20_Form_N_DIN_7721
                    dblBr = 12.6 / 25.4 * Inch

                ' Every non-DIN pitch returns 0 at once, so 0 here means no entry, not a real
                ' width. dblBW reads this value only on its DIN 7721 branch, where it is always
                ' set.
                Case Else
                    Return 0
            End Select
            Return dblBr
        End Get

    End Property

    ''' <summary>
    ''' Width value per pitch. Inch pitches read a constant, HTS and HTD pitches get 0 explicitly,
    ''' and any other pitch without a case, Gates GT included, falls back to the XL value 0.052 in.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblBW As Double
        Get
            Select Case Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in
                    dblBW = 0.0369 * Inch
                Case BeltPitch.XXL_Pitch_0_0816in
                    dblBW = 0.028 * Inch
                Case BeltPitch.XL_Pitch_0_200in
                    dblBW = 0.052 * Inch
                Case BeltPitch.L_Pitch_0_375in
                    dblBW = 0.12 * Inch
                Case BeltPitch.H_Pitch_0_500in
                    dblBW = 0.165 * Inch
                Case BeltPitch.XH_Pitch_0_875in
                    dblBW = 0.311 * Inch
                ' For DIN 7721 profiles the width is derived rather than tabulated, so dblBr,
                ' dblRt, dblThk and dblPitchDiameter must already hold values for the current
                ' pulley.
                Case BeltPitch.T_2_5_Form_SE_DIN_7721, BeltPitch.T_5_Form_SE_DIN_7721, BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_20_Form_SE_DIN_7721,
                    BeltPitch.T_2_5_Form_N_DIN_7721, BeltPitch.T_5_Form_N_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                    ' With r = (dblPitchDiameter − 2·dblRt)/2, the term r − √(r² − (dblBr/2)²) is
                    ' how far the arc sags below a chord of length dblBr. The result is dblBr −
                    ' 2·tan 22.5°·(dblThk − sag): the width narrowed by a 22.5° flank on each side
                    ' over that depth. 22.5 * (2π/360) converts degrees to radians for Math.Tan.
                    ' Example in mm for T5 SE: if dblThk − sag = 1, width = 2.96 − 2 × 0.41421 × 1
                    ' = 2.131. If r is below dblBr/2, Math.Sqrt gets a negative argument and
                    ' returns NaN, which carries through.
                    dblBW = (Sqrt(((dblPitchDiameter - dblRt * 2) / 2) ^ 2 - (dblBr / 2) ^ 2) -
(dblPitchDiameter - dblRt * 2) / 2 + dblThk) * Tan(22.5 * (2 * System.Math.PI / 360)) * -2 + dblBr
                Case BeltPitch.HTS_8mm, BeltPitch.HTS_14mm, BeltPitch.HTD_3mm, BeltPitch.HTD_5mm, BeltPitch.HTD_8mm, BeltPitch.HTD_14mm
                    dblBW = 0
                Case Else
                    dblBW = 0.052 * Inch
            End Select
            Return dblBW
        End Get

    End Property

    ''' <summary>
    ''' Pitch length converted from millimetres for the HTS, HTD and Gates GT profiles except GT
    ''' 20mm. MXL, XXL, XL, L, H, XH and all DIN 7721 pitches return 0 through Case Else, so a zero
    ''' result means the pitch has no entry here. Example: HTD 5mm gives 5 / 25.4 = 0.19685 in
    ''' before the Inch factor.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblHTSPitch As Double
        Get
            Select Case Belt_Pitch
                Case BeltPitch.HTS_8mm
                    dblHTSPitch = 8 / 25.4 * Inch
                Case BeltPitch.HTS_14mm
                    dblHTSPitch = 14 / 25.4 * Inch

                Case BeltPitch.HTD_3mm
                    dblHTSPitch = 3 / 25.4 * Inch
                Case BeltPitch.HTD_5mm
                    dblHTSPitch = 5 / 25.4 * Inch
                Case BeltPitch.HTD_8mm
                    dblHTSPitch = 8 / 25.4 * Inch
                Case BeltPitch.HTD_14mm
                    dblHTSPitch = 14 / 25.4 * Inch
                Case BeltPitch.Gates_PolyChain_GT_14mm
                    dblHTSPitch = 14 / 25.4 * Inch
                Case BeltPitch.Gates_PolyChain_GT_8mm
                    dblHTSPitch = 8 / 25.4 * Inch

                Case BeltPitch.Gates_PowerGrip_GT_2mm
                    dblHTSPitch = 2 / 25.4 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_3mm
                    dblHTSPitch = 3 / 25.4 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_5mm
                    dblHTSPitch = 5 / 25.4 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_8mm
                    dblHTSPitch = 8 / 25.4 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_14mm
                    dblHTSPitch = 14 / 25.4 * Inch

                Case Else
                    Return 0
            End Select
            Return dblHTSPitch
        End Get
    End Property



    ''' <summary>
    ''' Axial inset of the flange. For most pitches it is a fixed per-pitch distance minus
    ''' dblFlangeThickness, so inset plus thickness equals that distance. DIN 7721 pitches use a
    ''' fixed 0.01 mm whatever the thickness. The getter has no Return statement: the value the
    ''' chosen case leaves in the property-name variable is what it returns.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblFlangeInset As Double
        Get
            Select Case Belt_Pitch

                Case BeltPitch.MXL_Pitch_0_080in
                    dblFlangeInset = 0.053125 * Inch - dblFlangeThickness
                    ' MXL alone checks Flange_Creation. For either cast-flange mode the
                    ' subtraction above is overwritten and the inset becomes dblFlangeThickness
                    ' itself, so dblFlangeTipAtOD then places the tip two thicknesses in from half
                    ' the pulley width instead of a fixed 0.053125 in.
                    If Flange_Creation = FlangeCreation.Cast_Flange Or
                        Flange_Creation = FlangeCreation.Single_Cast_Flange Then dblFlangeInset = dblFlangeThickness
                Case BeltPitch.XXL_Pitch_0_0816in
                    dblFlangeInset = 0.053125 * Inch - dblFlangeThickness
                Case BeltPitch.XL_Pitch_0_200in
                    dblFlangeInset = 0.078125 * Inch - dblFlangeThickness
                Case BeltPitch.L_Pitch_0_375in
                    dblFlangeInset = 0.09375 * Inch - dblFlangeThickness
                Case BeltPitch.H_Pitch_0_500in
                    dblFlangeInset = 0.15625 * Inch - dblFlangeThickness
                Case BeltPitch.XH_Pitch_0_875in
                    ' XH steps the distance by dblBeltWidth. The Case Is tests run top to bottom,
                    ' so a width of 2.5 matches Is <= 3 and gets 0.25 in. The thresholds 2, 3 and
                    ' 4 are compared against dblBeltWidth as stored, with no Inch factor applied.
                    Select Case dblBeltWidth
                        Case Is <= 2
                            dblFlangeInset = 0.21875 * Inch - dblFlangeThickness
                        Case Is <= 3
                            dblFlangeInset = 0.25 * Inch - dblFlangeThickness
                        Case Is <= 4
                            dblFlangeInset = 0.28125 * Inch - dblFlangeThickness
                        ' Widths above 4 take 0.15625 in, the H-pitch distance, not a further step
                        ' up from 0.28125 in.
                        Case Else
                            dblFlangeInset = 0.15625 * Inch - dblFlangeThickness
                    End Select
                Case BeltPitch.HTS_8mm
                    dblFlangeInset = 0.125 * Inch - dblFlangeThickness
                Case BeltPitch.HTS_14mm
                    dblFlangeInset = 0.15625 * Inch - dblFlangeThickness

                Case BeltPitch.HTD_3mm
                    dblFlangeInset = 0.06 * Inch - dblFlangeThickness
                Case BeltPitch.HTD_5mm
                    dblFlangeInset = 0.095 * Inch - dblFlangeThickness
                Case BeltPitch.HTD_8mm
                    dblFlangeInset = 0.125 * Inch - dblFlangeThickness
                Case BeltPitch.HTD_14mm
                    dblFlangeInset = 0.196850393 * Inch - dblFlangeThickness

                ' All four DIN 7721 sizes, in both SE and N forms, get the same 0.01 mm inset;
                ' dblFlangeThickness is not subtracted on these branches.
                Case BeltPitch.T_2_5_Form_SE_DIN_7721, BeltPitch.T_2_5_Form_N_DIN_7721
                    dblFlangeInset = 0.01 / 25.4 * Inch
                Case BeltPitch.T_5_Form_SE_DIN_7721, BeltPitch.T_5_Form_N_DIN_7721
                    dblFlangeInset = 0.01 / 25.4 * Inch
                Case BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721
                    dblFlangeInset = 0.01 / 25.4 * Inch
                Case BeltPitch.T_20_Form_SE_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                    dblFlangeInset = 0.01 / 25.4 * Inch

                ' Gates PowerGrip GT distances equal the HTD distances of the same pitch (0.06 in
                ' for both 2mm and 3mm), and PolyChain GT 8mm and 14mm repeat the 8mm and 14mm
                ' values.
                Case BeltPitch.Gates_PowerGrip_GT_2mm
                    dblFlangeInset = 0.06 * Inch - dblFlangeThickness
                Case BeltPitch.Gates_PowerGrip_GT_3mm
                    dblFlangeInset = 0.06 * Inch - dblFlangeThickness
                Case BeltPitch.Gates_PowerGrip_GT_5mm
                    dblFlangeInset = 0.095 * Inch - dblFlangeThickness
                Case BeltPitch.Gates_PowerGrip_GT_8mm
                    dblFlangeInset = 0.125 * Inch - dblFlangeThickness
                Case BeltPitch.Gates_PowerGrip_GT_14mm
                    dblFlangeInset = 0.196850393 * Inch - dblFlangeThickness

                Case BeltPitch.Gates_PolyChain_GT_8mm
                    dblFlangeInset = 0.125 * Inch - dblFlangeThickness
                Case BeltPitch.Gates_PolyChain_GT_14mm
                    dblFlangeInset = 0.196850393 * Inch - dblFlangeThickness

                ' Unlisted pitches, such as Gates PowerGrip GT 20mm, use the L-pitch distance
                ' 0.09375 in minus the thickness.
                Case Else
                    dblFlangeInset = 0.09375 * Inch - dblFlangeThickness
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Diameter where the flange's outer face meets its bend: the pitch diameter reduced on each
    ''' side by the thickness times tan(dblFlangeAngle/2). dblFlangeAngle must be in radians, as
    ''' Math.Tan expects. Example: thickness 0.03 and angle 0.5236 rad (30°) give tan 15° = 0.26795,
    ''' so the diameter shrinks by 2 × 0.26795 × 0.03 = 0.01608.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblFlangeDiaAtOutsideBend As Double
        Get
            Return dblPitchDiameter - Tan(dblFlangeAngle / 2) * dblFlangeThickness * 2
        End Get
    End Property

    ''' <summary>
    ''' Tip diameter on the flange's outer face: dblFlangeOD less
    ''' 2·sin(dblFlangeAngle)·dblFlangeThickness, the radial shift of the thickness across a face
    ''' tilted by that angle. At angle 0 the result equals dblFlangeOD.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblFlangeTipDiaAtOutside As Double
        Get
            Return dblFlangeOD - Sin(dblFlangeAngle) * dblFlangeThickness * 2
        End Get
    End Property

    ''' <summary>
    ''' Axial tip position on the outer face, found by adding cos(dblFlangeAngle)·dblFlangeThickness
    ''' to dblFlangeTipAtOD; at angle 0 this is exactly one thickness further out.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblFlangeTipAtOutside As Double
        Get
            Return dblFlangeTipAtOD + Cos(dblFlangeAngle) * dblFlangeThickness
        End Get
    End Property

    ''' <summary>
    ''' Starts from half of dblPulleyWidth, moves in by the inset and the thickness, then out by the
    ''' flange's radial height dblPitchToFlangeOD/2 times tan(dblFlangeAngle). Because
    ''' dblFlangeInset already subtracts the thickness for non-DIN pitches, the thickness cancels.
    ''' For MXL with a non-cast flange: W/2 − (0.053125 in − t) − t = W/2 − 0.053125 in before the
    ''' taper term.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblFlangeTipAtOD As Double
        Get
            'Return tip height at OD
            Return dblPulleyWidth / 2 - dblFlangeInset - dblFlangeThickness + dblPitchToFlangeOD / 2 * Tan(dblFlangeAngle)
        End Get
    End Property


    ''' <summary>
    ''' Outside diameter of the turned blank: dblPitchDiameter plus the per-pitch dblPitchToOD
    ''' offset. Example: MXL with dblPitchDiameter equal to 1.0 × Inch gives (1.0 − 0.01968545) ×
    ''' Inch = 0.98031455 × Inch.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblBlankOD As Double
        Get
            Return dblPitchDiameter + dblPitchToOD
        End Get
    End Property

    ''' <summary>
    ''' Offset from pitch diameter to blank outside diameter; in this file only dblBlankOD reads it.
    ''' Inch pitches, DIN 7721 and Gates GT use fixed offsets, while HTD 8mm and 14mm also depend on
    ''' intNumberOfTeeth.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblPitchToOD As Double
        Get
            ' Every offset is negative, so dblBlankOD always comes out smaller than the pitch
            ' diameter. There is no Return statement: the value assigned to dblPitchToOD in the
            ' chosen case is what the getter returns, so each case must assign it. Pitches with no
            ' case, such as GT 20mm, get −0.02 in.
            Select Case Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in
                    dblPitchToOD = -0.01968545 * Inch
                Case BeltPitch.XXL_Pitch_0_0816in
                    dblPitchToOD = -0.0144 * Inch
                Case BeltPitch.XL_Pitch_0_200in
                    dblPitchToOD = -0.02 * Inch
                Case BeltPitch.L_Pitch_0_375in
                    dblPitchToOD = -0.03 * Inch
                Case BeltPitch.H_Pitch_0_500in
                    dblPitchToOD = -0.054 * Inch
                Case BeltPitch.XH_Pitch_0_875in
                    dblPitchToOD = -0.11 * Inch

                ' HTS offsets are written as a value times 2, giving −0.054015748 in for 8mm and
                ' −0.11 in for 14mm before the Inch factor.
                Case BeltPitch.HTS_8mm
                    dblPitchToOD = -0.027007874015748036 * Inch * 2
                Case BeltPitch.HTS_14mm
                    dblPitchToOD = -0.05500000000000001 * Inch * 2

                Case BeltPitch.HTD_3mm
                    dblPitchToOD = -0.03 * Inch
                Case BeltPitch.HTD_5mm
                    dblPitchToOD = -0.045 * Inch
                ' HTD 8mm starts from d = 0.027 in, doubled, then adds back a small millimetre
                ' correction chosen by tooth count. Only 28–33 teeth get one, falling from 0.15 mm
                ' to 0.02 mm; every other count uses 0.
                Case BeltPitch.HTD_8mm
                    Dim d As Double = 0.027
                    Dim flange As Double = 0
                    Select Case intNumberOfTeeth
                        Case 28
                            flange = 0.15
                        Case 29
                            flange = 0.14
                        Case 30
                            flange = 0.11
                        Case 31
                            flange = 0.08
                        Case 32
                            flange = 0.04
                        Case 33
                            flange = 0.02
                        Case Else
                            flange = 0
                    End Select

                    ' Example: 28 teeth give −0.054 in + 0.15 / 25.4 in = −0.054 + 0.0059055 =
                    ' −0.0480945 in, while 40 teeth give −0.054 in. The largest correction is
                    ' smaller than 2·d, so the offset stays negative.
                    dblPitchToOD = -(d * 2 * Inch) + flange / 25.4 * Inch

                ' HTD 14mm uses the same scheme with d = 0.055 in and corrections for 28–40 teeth.
                ' These do not fall steadily: 33 teeth get 0.08 mm, more than the 0.07 mm for 32.
                ' Example: 30 teeth give −0.11 in + 0.09 / 25.4 in = −0.1064567 in.
                Case BeltPitch.HTD_14mm
                    Dim d As Double = 0.055
                    Dim flange As Double = 0
                    Select Case intNumberOfTeeth
                        Case 28
                            flange = 0.13
                        Case 29
                            flange = 0.13
                        Case 30
                            flange = 0.09
                        Case 31
                            flange = 0.09
                        Case 32
                            flange = 0.07
                        Case 33
                            flange = 0.08
                        Case 34
                            flange = 0.06
                        Case 35
                            flange = 0.05
                        Case 36
                            flange = 0.04
                        Case 37
                            flange = 0.04
                        Case 38
                            flange = 0.05
                        Case 39
                            flange = 0.04
                        Case 40
                            flange = 0.03
                        Case Else
                            flange = 0
                    End Select

                    dblPitchToOD = -(d * 2 * Inch) + flange / 25.4 * Inch 'Measured off of solidworks model

                ' SE and N forms of each DIN 7721 size share one offset; T20 is written in
                ' millimetres, so −3 / 25.4 = −0.11811 in.
                Case BeltPitch.T_2_5_Form_SE_DIN_7721, BeltPitch.T_2_5_Form_N_DIN_7721
                    dblPitchToOD = -0.023622 * Inch
                Case BeltPitch.T_5_Form_SE_DIN_7721, BeltPitch.T_5_Form_N_DIN_7721
                    dblPitchToOD = -0.03937 * Inch
                Case BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721
                    dblPitchToOD = -0.073228346 * Inch
                Case BeltPitch.T_20_Form_SE_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                    dblPitchToOD = -3 / 25.4 * Inch

                Case BeltPitch.Gates_PowerGrip_GT_2mm 'Measured these off of the solid model to match our profiles
                    dblPitchToOD = -0.0201666 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_3mm 'Measured these off of the solid model to match our profiles
                    dblPitchToOD = -0.0301 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_5mm 'Measured these off of the solid model to match our profiles
                    dblPitchToOD = -0.0451 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_8mm 'Measured these off of the solid model to match our profiles
                    dblPitchToOD = -0.0541 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_14mm 'Measured these off of the solid model to match our profiles
                    dblPitchToOD = -0.1101 * Inch

                ' PolyChain GT 8mm takes a larger offset (−0.0631 in) than PowerGrip GT 8mm, while
                ' both 14mm belts share −0.1101 in.
                Case BeltPitch.Gates_PolyChain_GT_8mm 'Measured these off of the solid model to match our profiles
                    dblPitchToOD = -0.0631 * Inch
                Case BeltPitch.Gates_PolyChain_GT_14mm 'Measured these off of the solid model to match our profiles
                    dblPitchToOD = -0.1101 * Inch

                Case Else
                    dblPitchToOD = -0.02 * Inch
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Display labels of the belt widths offered for a pitch. The pitch comes from the shared
    ''' DefaultGTX.objGearBelt01 object, not from this instance's Belt_Pitch, so on any other
    ''' GearBelt the list follows that object's pitch.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property BeltWidths As String()
        Get
            ' There is no Case Else, so for a pitch not listed below the array is never created
            ' and the property returns Nothing. Callers that index or loop over the result must
            ' handle that.
            Dim Belt_Width As String()
            Select Case DefaultGTX.objGearBelt01.Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in
                    ' ReDim's argument is the upper bound, not the count: ReDim Belt_Width(4)
                    ' makes five slots, indices 0 through 4, and each one is filled below.
                    ReDim Belt_Width(4)
                    Belt_Width(0) = "0.125in Belt Width"
                    Belt_Width(1) = "0.188in Belt Width"
                    Belt_Width(2) = "0.250in Belt Width"
                    Belt_Width(3) = "0.313in Belt Width"
                    Belt_Width(4) = "0.375in Belt Width"
                Case BeltPitch.XXL_Pitch_0_0816in
                    ReDim Belt_Width(3)
                    Belt_Width(0) = "0.125in Belt Width"
                    Belt_Width(1) = "0.188in Belt Width"
                    Belt_Width(2) = "0.250in Belt Width"
                    Belt_Width(3) = "0.625in Belt Width"
                Case BeltPitch.XL_Pitch_0_200in
                    ReDim Belt_Width(1)
                    Belt_Width(0) = "0.250in Belt Width"
                    Belt_Width(1) = "0.375in Belt Width"
                Case BeltPitch.L_Pitch_0_375in
                    ReDim Belt_Width(2)
                    Belt_Width(0) = "0.500in Belt Width"
                    Belt_Width(1) = "0.750in Belt Width"
                    Belt_Width(2) = "1.000in Belt Width"
                Case BeltPitch.H_Pitch_0_500in
                    ReDim Belt_Width(4)
                    Belt_Width(0) = "0.750in Belt Width"
                    Belt_Width(1) = "1.000in Belt Width"
                    Belt_Width(2) = "1.500in Belt Width"
                    Belt_Width(3) = "2.000in Belt Width"
                    Belt_Width(4) = "3.000in Belt Width"
                Case BeltPitch.XH_Pitch_0_875in
                    ReDim Belt_Width(2)
                    Belt_Width(0) = "2.000in Belt Width"
                    Belt_Width(1) = "3.000in Belt Width"
                    Belt_Width(2) = "4.000in Belt Width"
                Case BeltPitch.HTS_8mm
                    ReDim Belt_Width(3)
                    Belt_Width(0) = "20mm Belt Width"
                    Belt_Width(1) = "30mm Belt Width"
                    Belt_Width(2) = "50mm Belt Width"
                    Belt_Width(3) = "85mm Belt Width"
                Case BeltPitch.HTS_14mm
                    ReDim Belt_Width(4)
                    Belt_Width(0) = "40mm Belt Width"
                    Belt_Width(1) = "55mm Belt Width"
                    Belt_Width(2) = "85mm Belt Width"
                    Belt_Width(3) = "115mm Belt Width"
                    Belt_Width(4) = "170mm Belt Width"
                Case BeltPitch.HTD_3mm
                    ReDim Belt_Width(1)
                    Belt_Width(0) = "9mm Belt Width"
                    Belt_Width(1) = "15mm Belt Width"
                Case BeltPitch.HTD_5mm
                    ReDim Belt_Width(2)
                    Belt_Width(0) = "9mm Belt Width"
                    Belt_Width(1) = "15mm Belt Width"
                    Belt_Width(2) = "25mm Belt Width"
                Case BeltPitch.HTD_8mm
                    ReDim Belt_Width(3)
                    Belt_Width(0) = "20mm Belt Width"
                    Belt_Width(1) = "30mm Belt Width"
                    Belt_Width(2) = "50mm Belt Width"
                    Belt_Width(3) = "85mm Belt Width"
                Case BeltPitch.HTD_14mm
                    ReDim Belt_Width(4)
                    Belt_Width(0) = "40mm Belt Width"
                    Belt_Width(1) = "55mm Belt Width"
                    Belt_Width(2) = "85mm Belt Width"
                    Belt_Width(3) = "115mm Belt Width"
                    Belt_Width(4) = "170mm Belt Width"

                Case BeltPitch.T_2_5_Form_SE_DIN_7721, BeltPitch.T_2_5_Form_N_DIN_7721
                    ReDim Belt_Width(2)
                    Belt_Width(0) = "4mm Belt Width"
                    Belt_Width(1) = "6mm Belt Width"
                    Belt_Width(2) = "10mm Belt Width"
                Case BeltPitch.T_5_Form_SE_DIN_7721, BeltPitch.T_5_Form_N_DIN_7721
                    ReDim Belt_Width(3)
                    Belt_Width(0) = "6mm Belt Width"
                    Belt_Width(1) = "10mm Belt Width"
                    Belt_Width(2) = "16mm Belt Width"
                    Belt_Width(3) = "25mm Belt Width"
                Case BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721
                    ReDim Belt_Width(3)
                    Belt_Width(0) = "16mm Belt Width"
                    Belt_Width(1) = "25mm Belt Width"
                    Belt_Width(2) = "32mm Belt Width"
                    Belt_Width(3) = "50mm Belt Width"
                Case BeltPitch.T_20_Form_SE_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                    ReDim Belt_Width(3)
                    Belt_Width(0) = "32mm Belt Width"
                    Belt_Width(1) = "50mm Belt Width"
                    Belt_Width(2) = "75mm Belt Width"
                    Belt_Width(3) = "100mm Belt Width"
                Case BeltPitch.Gates_PowerGrip_GT_2mm
                    ReDim Belt_Width(2)
                    Belt_Width(0) = "4mm Belt Width"
                    Belt_Width(1) = "6mm Belt Width"
                    Belt_Width(2) = "9mm Belt Width"
                Case BeltPitch.Gates_PowerGrip_GT_3mm
                    ReDim Belt_Width(2)
                    Belt_Width(0) = "6mm Belt Width"
                    Belt_Width(1) = "9mm Belt Width"
                    Belt_Width(2) = "15mm Belt Width"
                Case BeltPitch.Gates_PowerGrip_GT_5mm
                    ReDim Belt_Width(2)
                    Belt_Width(0) = "9mm Belt Width"
                    Belt_Width(1) = "15mm Belt Width"
                    Belt_Width(2) = "25mm Belt Width"
                Case BeltPitch.Gates_PowerGrip_GT_8mm
                    ReDim Belt_Width(3)
                    Belt_Width(0) = "20mm Belt Width"
                    Belt_Width(1) = "30mm Belt Width"
                    Belt_Width(2) = "50mm Belt Width"
                    Belt_Width(3) = "85mm Belt Width"
                Case BeltPitch.Gates_PowerGrip_GT_14mm
                    ReDim Belt_Width(4)
                    Belt_Width(0) = "40mm Belt Width"
                    Belt_Width(1) = "55mm Belt Width"
                    Belt_Width(2) = "85mm Belt Width"
                    Belt_Width(3) = "115mm Belt Width"
                    Belt_Width(4) = "170mm Belt Width"
                ' Gates PowerGrip GT 20mm has widths listed here, although dblPitchToOD,
                ' dblFlangeInset, dblHTSPitch and the other per-pitch tables give it only their
                ' fallback values.
                Case BeltPitch.Gates_PowerGrip_GT_20mm
                    ReDim Belt_Width(4)
                    Belt_Width(0) = "115mm Belt Width"
                    Belt_Width(1) = "170mm Belt Width"
                    Belt_Width(2) = "230mm Belt Width"
                    Belt_Width(3) = "290mm Belt Width"
                    Belt_Width(4) = "340mm Belt Width"

                Case BeltPitch.Gates_PolyChain_GT_8mm
                    ReDim Belt_Width(3)
                    Belt_Width(0) = "12mm Belt Width"
                    Belt_Width(1) = "21mm Belt Width"
                    Belt_Width(2) = "36mm Belt Width"
                    Belt_Width(3) = "62mm Belt Width"
                Case BeltPitch.Gates_PolyChain_GT_14mm
                    ReDim Belt_Width(4)
                    Belt_Width(0) = "20mm Belt Width"
                    Belt_Width(1) = "37mm Belt Width"
                    Belt_Width(2) = "68mm Belt Width"
                    Belt_Width(3) = "90mm Belt Width"
                    Belt_Width(4) = "125mm Belt Width"
            End Select
            Return Belt_Width
        End Get

    End Property

    ''' <summary>
    ''' Pitch diameter for DIN 7721 T-series pulleys, from intNumberOfTeeth. Listed tooth counts
    ''' read a tabulated millimetre value, and any other count is computed from the pitch-circle
    ''' formula. Non-DIN pitches return 0.
    ''' </summary>
    Public Overloads Function GetDIN7721PitchDiameter() As Double
        Dim InchesPerMillimetres As Double = 25.4
        Dim TempPartialInches As Double
        Dim TempWholeInches As Double
        Dim TempTooth As Double
        ' Despite its name, TempWholeInches holds millimetres, since the result divides it by
        ' 25.4. It starts at 0 and stays 0 when no branch sets it; the check after the first
        ' Select relies on that to detect a non-DIN pitch.
        GetDIN7721PitchDiameter = 0
        Select Case Belt_Pitch
            ' For T2.5 the table stores the pitch diameter less 0.6 mm, the amount
            ' TempPartialInches adds back for this pitch. Counts missing from the table, such as
            ' 21 or 23, leave 0 and go to the formula.
            Case BeltPitch.T_2_5_Form_SE_DIN_7721, BeltPitch.T_2_5_Form_N_DIN_7721
                Select Case intNumberOfTeeth
                    Case 10
                        TempWholeInches = 7.45
                    Case 11
                        TempWholeInches = 8.25
                    Case 12
                        TempWholeInches = 9
                    Case 13
                        TempWholeInches = 9.8
                    Case 14
                        TempWholeInches = 10.6
                    Case 15
                        TempWholeInches = 11.4
                    Case 16
                        TempWholeInches = 12.2
                    Case 17
                        TempWholeInches = 13
                    Case 18
                        TempWholeInches = 13.8
                    Case 19
                        TempWholeInches = 14.6
                    Case 20
                        TempWholeInches = 15.4
                    Case 22
                        TempWholeInches = 17
                    Case 25
                        TempWholeInches = 19.35
                    Case 28
                        TempWholeInches = 21.75
                    Case 32
                        TempWholeInches = 24.95
                    Case 36
                        TempWholeInches = 28.15
                    Case 40
                        TempWholeInches = 31.3
                    Case 48
                        TempWholeInches = 37.7
                    Case 60
                        TempWholeInches = 47.25
                    Case 72
                        TempWholeInches = 56.8
                    Case 84
                        TempWholeInches = 66.35
                    Case 96
                        TempWholeInches = 75.9
                End Select
                ' Fallback for unlisted counts: z × pitch / π, the exact pitch-circle diameter in
                ' mm, less the same 0.6 mm, so the final sum returns z × 2.5 / π. Example: 21
                ' teeth give 52.5 / π = 16.711 mm. Tabulated counts come out slightly larger: 20
                ' teeth give 15.4 + 0.6 = 16.0 mm, against 50 / π = 15.915 mm.
                If TempWholeInches = 0 Then
                    TempTooth = intNumberOfTeeth * 2.5 / PI
                    TempWholeInches = TempTooth - 0.6
                End If
            Case BeltPitch.T_5_Form_SE_DIN_7721, BeltPitch.T_5_Form_N_DIN_7721
                Select Case intNumberOfTeeth
                    Case 10
                        TempWholeInches = 15.05
                    Case 11
                        TempWholeInches = 16.65
                    Case 12
                        TempWholeInches = 18.25
                    Case 13
                        TempWholeInches = 19.85
                    Case 14
                        TempWholeInches = 21.45
                    Case 15
                        TempWholeInches = 23.05
                    Case 16
                        TempWholeInches = 24.6
                    Case 17
                        TempWholeInches = 26.2
                    Case 18
                        TempWholeInches = 27.8
                    Case 19
                        TempWholeInches = 29.4
                    Case 20
                        TempWholeInches = 31
                    Case 22
                        TempWholeInches = 34.15
                    Case 25
                        TempWholeInches = 38.95
                    Case 28
                        TempWholeInches = 43.75
                    Case 32
                        TempWholeInches = 50.1
                    Case 36
                        TempWholeInches = 56.45
                    Case 40
                        TempWholeInches = 62.85
                    Case 48
                        TempWholeInches = 75.55
                    Case 60
                        TempWholeInches = 94.65
                    Case 72
                        TempWholeInches = 113.75
                    Case 84
                        TempWholeInches = 132.9
                    Case 96
                        TempWholeInches = 152
                End Select
                ' T5 follows the same pattern with a 1 mm adjustment: 21 teeth give 105 / π − 1 =
                ' 32.423 mm here and 33.423 mm once TempPartialInches is added.
                If TempWholeInches = 0 Then
                    TempTooth = intNumberOfTeeth * 5 / PI
                    TempWholeInches = TempTooth - 1
                End If
            Case BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721
                Select Case intNumberOfTeeth
                    Case 12
                        TempWholeInches = 36.35
                    Case 13
                        TempWholeInches = 39.55
                    Case 14
                        TempWholeInches = 42.7
                    Case 15
                        TempWholeInches = 45.9
                    Case 16
                        TempWholeInches = 49.1
                    Case 17
                        TempWholeInches = 52.25
                    Case 18
                        TempWholeInches = 55.45
                    Case 19
                        TempWholeInches = 58.65
                    Case 20
                        TempWholeInches = 61.8
                    Case 22
                        TempWholeInches = 68.2
                    Case 25
                        TempWholeInches = 77.75
                    Case 28
                        TempWholeInches = 87.25
                    Case 32
                        TempWholeInches = 100
                    Case 36
                        TempWholeInches = 112.75
                    Case 40
                        TempWholeInches = 125.45
                    Case 48
                        TempWholeInches = 150.95
                    Case 60
                        TempWholeInches = 189.15
                    Case 72
                        TempWholeInches = 227.3
                    Case 84
                        TempWholeInches = 265.5
                    Case 96
                        TempWholeInches = 303.7
                End Select
                ' T10 uses a 2 mm adjustment, and its table starts at 12 teeth, so 10 or 11 teeth
                ' also take the formula.
                If TempWholeInches = 0 Then
                    TempTooth = intNumberOfTeeth * 10 / PI
                    TempWholeInches = TempTooth - 2
                End If
            Case BeltPitch.T_20_Form_SE_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                Select Case intNumberOfTeeth
                    Case 15
                        TempWholeInches = 92.65
                    Case 16
                        TempWholeInches = 99
                    Case 17
                        TempWholeInches = 105.35
                    Case 18
                        TempWholeInches = 111.75
                    Case 19
                        TempWholeInches = 118.1
                    Case 20
                        TempWholeInches = 124.46
                    Case 22
                        TempWholeInches = 137.2
                    Case 25
                        TempWholeInches = 156.3
                    Case 28
                        TempWholeInches = 175.4
                    Case 32
                        TempWholeInches = 200.85
                    Case 36
                        TempWholeInches = 226.35
                    Case 40
                        TempWholeInches = 251.8
                    Case 48
                        TempWholeInches = 302.7
                    Case 60
                        TempWholeInches = 379.1
                    Case 72
                        TempWholeInches = 455.5
                    Case 84
                        TempWholeInches = 531.9
                    Case 96
                        TempWholeInches = 608.3
                End Select
                ' T20 uses a 3 mm adjustment, and its table starts at 15 teeth.
                If TempWholeInches = 0 Then
                    TempTooth = intNumberOfTeeth * 20 / PI
                    TempWholeInches = TempTooth - 3
                End If
        End Select
        ' TempWholeInches is 0 here only when Belt_Pitch matched no DIN 7721 case, because the
        ' formula gives a non-zero value for every whole tooth count. The function then returns 0
        ' before the second lookup.
        If TempWholeInches = 0 Then Return CDbl(0.0F)
        ' Adds back the per-pitch adjustment (0.6, 1, 2 or 3 mm, the same for SE and N forms) and
        ' converts the millimetre sum to inches before the Inch factor. Example: T5 with 20 teeth
        ' gives (31 + 1) / 25.4 = 1.25984 in.
        Select Case Belt_Pitch
            Case BeltPitch.T_2_5_Form_SE_DIN_7721
                TempPartialInches = 0.6
            Case BeltPitch.T_5_Form_SE_DIN_7721
                TempPartialInches = 1
            Case BeltPitch.T_10_Form_SE_DIN_7721
                TempPartialInches = 2
            Case BeltPitch.T_20_Form_SE_DIN_7721
                TempPartialInches = 3

            Case BeltPitch.T_2_5_Form_N_DIN_7721
                TempPartialInches = 0.6
            Case BeltPitch.T_5_Form_N_DIN_7721
                TempPartialInches = 1
            Case BeltPitch.T_10_Form_N_DIN_7721
                TempPartialInches = 2
            Case BeltPitch.T_20_Form_N_DIN_7721
                TempPartialInches = 3
            Case Else
                MsgBox("DIN 7721 Type not found.")
        End Select
        'Convert back to inches from mm
        Return (TempWholeInches + TempPartialInches) / InchesPerMillimetres * Inch
    End Function

End Class
