' Derives a timing-belt pulley's pitch, pitch diameter, flange dimensions and the clear width
' between flanges from the selected Belt_Pitch, the tooth count, the belt width and the pulley
' width. Every value is a read-only property computed on each read with no cached state, so it
' tracks its inputs as soon as they change. dblPitchDiameter is the central value: it draws on
' dblPitch or sHTS_PitchRatio, and dblFlangeOD and dblFlangeID add an offset to it or subtract one
' from it. For the flanged English and HTS/HTD pitches, dblToothWidth reads dblFlangeThickness, so
' editing a thickness entry also narrows or widens the tooth width.
Imports System.ComponentModel

Partial Public Class GearBelt
    Inherits HubBore

#Region "Gear Belt Hidden Properties"
    ''' <summary>
    ''' Browsable(False) keeps this and every other derived value in the file out of property grids,
    ''' so users edit only the inputs and never these results.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblPitch As Double
        Get
            ' Maps each pitch to its tooth-to-tooth distance, scaled by Inch. For the metric
            ' entries, the constant times 25.4 gives the millimetre size in the member's name. For
            ' example, 0.31496062992125984 × 25.4 = 8, and HTS, HTD, PolyChain and PowerGrip 8mm
            ' all share that constant.
            Select Case Me.Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in
                    Return 0.08 * Inch
                Case BeltPitch.XXL_Pitch_0_0816in
                    Return 0.0816 * Inch
                Case BeltPitch.XL_Pitch_0_200in
                    Return 0.2 * Inch
                Case BeltPitch.L_Pitch_0_375in
                    Return 0.375 * Inch
                Case BeltPitch.H_Pitch_0_500in
                    Return 0.5 * Inch
                Case BeltPitch.XH_Pitch_0_875in
                    Return 0.875 * Inch
                Case BeltPitch.HTS_8mm
                    Return 0.31496062992125984 * Inch
                Case BeltPitch.HTS_14mm
                    Return 0.5511811023622047 * Inch
                Case BeltPitch.HTD_3mm
                    Return 0.11811023622047245 * Inch
                Case BeltPitch.HTD_5mm
                    Return 0.19685039370078741 * Inch
                Case BeltPitch.HTD_8mm
                    Return 0.31496062992125984 * Inch
                Case BeltPitch.HTD_14mm
                    Return 0.5511811023622047 * Inch
                Case BeltPitch.Gates_PolyChain_GT_8mm
                    Return 0.31496062992125984 * Inch
                Case BeltPitch.Gates_PolyChain_GT_14mm
                    Return 0.5511811023622047 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_2mm
                    Return 0.07874015748031496 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_3mm
                    Return 0.11811023622047245 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_5mm
                    Return 0.19685039370078741 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_8mm
                    Return 0.31496062992125984 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_14mm
                    Return 0.5511811023622047 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_20mm
                    Return 0.7874015748031497 * Inch
                ' Any pitch not listed, including every DIN 7721 T member, gets a pitch of one
                ' Inch. The DIN branch of dblPitchDiameter does not use this property.
                Case Else
                    Return 1 * Inch
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns a per-tooth factor for the HTS and HTD pitches. dblPitchDiameter multiplies it by
    ''' the tooth count and Inch in place of dividing pitch by π.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property sHTS_PitchRatio As Double
        Get
            'ISO Belt Pitches
            Select Case Belt_Pitch
                ' When the pitch matches here, the property returns from inside this first Select
                ' and never reaches the second.
                Case BeltPitch.HTS_8mm
                    Return 0.100255
                Case BeltPitch.HTS_14mm
                    Return 0.175444444
                Case BeltPitch.HTD_3mm
                    Return 0.037592957
                Case BeltPitch.HTD_5mm
                    Return 0.0626594
                Case BeltPitch.HTD_8mm
                    Return 0.100255
                Case BeltPitch.HTD_14mm
                    Return 0.175444444
            End Select
            'English Belt Pitches
            Select Case Belt_Pitch
                ' The English pitch cases have empty bodies. Matching one ends the Select without
                ' returning, so control falls to the Return 0 below.
                Case BeltPitch.XL_Pitch_0_200in

                Case BeltPitch.MXL_Pitch_0_080in

                Case BeltPitch.XXL_Pitch_0_0816in

                Case BeltPitch.L_Pitch_0_375in

                Case BeltPitch.H_Pitch_0_500in

                Case BeltPitch.XH_Pitch_0_875in

                ' Any pitch not matched by either Select, including the Gates and DIN members,
                ' gets the same factor as HTD_5mm, not 0.
                Case Else
                    Return 0.0626594
            End Select
            ' Only the six English pitches listed above reach this line.
            Return 0

        End Get
    End Property

    ''' <summary>
    ''' Chooses the pitch-diameter formula by comparing Belt_Pitch's underlying integer value
    ''' against fixed bounds, so reordering or renumbering the BeltPitch enum changes which formula
    ''' applies. Values below 10 use teeth × pitch / π. For example, 20 teeth at a pitch of 0.2
    ''' gives 20 × 0.2 / π ≈ 1.273.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblPitchDiameter As Double
        Get
            If Belt_Pitch < 10 Then
                Return intNumberOfTeeth * dblPitch / Math.PI
            Else
                ' Cases are tested in order and the first match wins. Each "<=" bound therefore
                ' covers the values from the previous bound up to itself: 10 to 23, then 24 to 37,
                ' then 38 to 45.
                Select Case Belt_Pitch
                    Case <= 23
                        ' Uses the ratio table in place of π. For example, 30 teeth with a ratio
                        ' of 0.0626594 gives 1.8798 × Inch.
                        Return intNumberOfTeeth * sHTS_PitchRatio * Inch
                    Case <= 37
                        ' The 24 to 37 band is handed wholly to GetDIN7721PitchDiameter, and its
                        ' result is returned unchanged.
                        Return GetDIN7721PitchDiameter()
                    Case <= 45
                        Return dblPitch * intNumberOfTeeth / Math.PI
                    ' This case is reached only if the PolyChain members' integer values are above
                    ' 45. Otherwise the bands above claim them first.
                    Case BeltPitch.Gates_PolyChain_GT_8mm, BeltPitch.Gates_PolyChain_GT_14mm
                        Return dblPitch * intNumberOfTeeth / Math.PI
                    Case Else
                        ' Any value above all bands that is not PolyChain shows a message box on
                        ' every read and returns 0. A caller reading both dblFlangeOD and
                        ' dblFlangeID sees the box twice.
                        MsgBox("Invalid entry, Gear belt pitch diameter.")
                        Return 0
                End Select
            End If

        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblFlangeOD As Double
        Get
            ' Example: a pitch diameter of 1.273 plus the XL offset of 0.229 (with Inch = 1) gives
            ' a flange outer diameter of 1.502.
            Return dblPitchToFlangeOD + dblPitchDiameter
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblFlangeID As Double
        Get
            ' The flange bore sits four times dblThk inside the pitch diameter. A large dblThk on
            ' a small pulley can make this value zero or negative, and nothing here stops that.
            Return dblPitchDiameter - dblPitchToFlangeID
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblFlangeAngle As Double
        Get
            Select Case Belt_Pitch
                Case Else
                    ' The single Case Else gives every pitch the same angle: 22.5° converted to
                    ' radians, about 0.3927.
                    Return (22.5 / (180 / Math.PI))
            End Select
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblPitchToFlangeID As Double
        Get
            ' Unlike the outer offset, this offset does not depend on the pitch. It scales only
            ' with dblThk.
            Return dblThk * 4
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblPitchToFlangeOD As Double
        Get

            ' Radial distance from the pitch diameter out to the flange rim, per pitch.
            ' dblFlangeOD adds it to the pitch diameter.
            Select Case Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in
                    Return (0.17) * Inch
                Case BeltPitch.XXL_Pitch_0_0816in
                    Return (0.17) * Inch
                Case BeltPitch.XL_Pitch_0_200in
                    Return (0.229) * Inch
                Case BeltPitch.L_Pitch_0_375in
                    Return (0.2435) * Inch
                Case BeltPitch.H_Pitch_0_500in
                    Return (0.229) * Inch
                Case BeltPitch.XH_Pitch_0_875in
                    Return (0.655875) * Inch
                Case BeltPitch.HTS_8mm
                    Return (0.355) * Inch
                Case BeltPitch.HTS_14mm
                    Return (0.594) * Inch
                Case BeltPitch.HTD_3mm
                    Return (0.118) * Inch
                Case BeltPitch.HTD_5mm
                    Return (0.155) * Inch
                Case BeltPitch.HTD_8mm
                    Return (0.355) * Inch
                Case BeltPitch.HTD_14mm
                    Return (0.594) * Inch

                ' The PowerGrip 5, 8 and 14mm offsets repeat the HTD values of the same size. The
                ' 2, 3 and 20mm offsets appear only here.
                Case BeltPitch.Gates_PowerGrip_GT_2mm
                    Return (0.06) * Inch
                Case BeltPitch.Gates_PowerGrip_GT_3mm
                    Return (0.1) * Inch
                Case BeltPitch.Gates_PowerGrip_GT_5mm
                    Return (0.155) * Inch
                Case BeltPitch.Gates_PowerGrip_GT_8mm
                    Return (0.355) * Inch
                Case BeltPitch.Gates_PowerGrip_GT_14mm
                    Return (0.594) * Inch
                Case BeltPitch.Gates_PowerGrip_GT_20mm
                    Return (0.75) * Inch
                Case BeltPitch.Gates_PolyChain_GT_8mm
                    Return (0.355) * Inch
                Case BeltPitch.Gates_PolyChain_GT_14mm
                    Return (0.594) * Inch

                ' Unlisted pitches, which include every DIN 7721 T member, get the XL and H offset
                ' of 0.229.
                Case Else
                    Return 0.229 * Inch
            End Select
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblFlangeThickness As Double
        Get
            ' Flange plate thickness per pitch. dblToothWidth subtracts it twice for the flanged
            ' English and HTS/HTD pitches.
            Select Case Belt_Pitch
                Case BeltPitch.MXL_Pitch_0_080in
                    Return (0.02) * Inch
                Case BeltPitch.XXL_Pitch_0_0816in
                    Return (0.02) * Inch
                Case BeltPitch.XL_Pitch_0_200in
                    Return (0.0299) * Inch
                Case BeltPitch.L_Pitch_0_375in
                    Return (0.0598) * Inch
                Case BeltPitch.H_Pitch_0_500in
                    Return (0.0598) * Inch
                Case BeltPitch.XH_Pitch_0_875in
                    Return (0.0747) * Inch
                Case BeltPitch.HTS_8mm
                    Return 0.09375 * Inch
                Case BeltPitch.HTS_14mm
                    Return 0.125 * Inch
                Case BeltPitch.HTD_3mm
                    Return 0.03 * Inch
                Case BeltPitch.HTD_5mm
                    Return 0.0747 * Inch
                Case BeltPitch.HTD_8mm
                    Return 0.09375 * Inch
                Case BeltPitch.HTD_14mm
                    Return 0.125 * Inch

                Case BeltPitch.T_2_5_Form_SE_DIN_7721, BeltPitch.T_2_5_Form_N_DIN_7721
                    ' 2.5 / 79.375 ≈ 0.0315 in Inch units. Each DIN size shares one thickness for
                    ' its SE and N forms.
                    Return (2.5 / 79.375) * Inch
                Case BeltPitch.T_5_Form_SE_DIN_7721, BeltPitch.T_5_Form_N_DIN_7721
                    Return (0.047244094488188976) * Inch
                Case BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721
                    Return (0.08661417322834647) * Inch
                Case BeltPitch.T_20_Form_SE_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                    ' 20 / 158.75 ≈ 0.126 in Inch units.
                    Return (20 / 158.75) * Inch

                Case BeltPitch.Gates_PowerGrip_GT_2mm
                    Return 0.03 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_3mm
                    Return 0.03 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_5mm
                    Return 0.0747 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_8mm
                    Return 0.09375 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_14mm
                    Return 0.125 * Inch
                Case BeltPitch.Gates_PowerGrip_GT_20mm
                    Return 0.1875 * Inch
                Case BeltPitch.Gates_PolyChain_GT_8mm
                    Return 0.09375 * Inch
                Case BeltPitch.Gates_PolyChain_GT_14mm
                    Return 0.125 * Inch

                Case Else
                    ' Any pitch not listed falls back to the XL thickness.
                    Return 0.0299 * Inch
            End Select
        End Get
    End Property

    ''' <summary>Tooth width is the dimension that the belt interfaces with the flange width.</summary>
    <Browsable(False)>
    Public ReadOnly Property dblToothWidth As Double
        Get
            ' Some pitches take the width from belt-width bands. Others compute it as the space
            ' left between the two flanges. Within each band Select, the first "<=" bound that the
            ' width does not exceed wins, so a zero or negative belt width lands in the narrowest
            ' band.
            Select Case Belt_Pitch

                Case BeltPitch.MXL_Pitch_0_080in
                    ' MXL bands are 6/48 = 0.125, 0.188, 12/48 = 0.25 and 0.313. A belt wider than
                    ' 0.313 keeps the 0.40778 width of the last band.
                    Select Case dblBeltWidth
                        Case <= (6 / 48)
                            Return (0.16) * Inch
                        Case <= 0.188
                            Return (0.222) * Inch
                        Case <= (12 / 48)
                            Return (0.285) * Inch
                        Case <= 0.313
                            Return (0.40778) * Inch
                        Case Else
                            Return (0.40778) * Inch
                    End Select
                Case BeltPitch.XXL_Pitch_0_0816in
                    Select Case dblBeltWidth
                        Case <= (6 / 48)
                            Return (0.16) * Inch
                        Case <= 0.188
                            Return (0.222) * Inch
                        Case <= (12 / 48)
                            Return (0.285) * Inch
                        ' The XXL band up to 30/48 = 0.625 returns 0.66, but a wider belt falls to
                        ' Case Else and gets the smaller 0.40778.
                        Case <= (30 / 48)
                            Return (0.66) * Inch
                        Case Else
                            Return (0.40778) * Inch
                    End Select
                Case BeltPitch.XL_Pitch_0_200in
                    ' Clear width inside the flanges is the pulley width minus an inset and a
                    ' flange thickness on each side. For example, with Inch = 1, a pulley 1.0
                    ' wide, an inset of 0.05 and the XL thickness of 0.0299 give 1.0 − 0.1 −
                    ' 0.0598 = 0.8402.
                    Return dblPulleyWidth - (dblFlangeInset * 2) - (dblFlangeThickness * 2)

                Case BeltPitch.L_Pitch_0_375in
                    Return dblPulleyWidth - (dblFlangeInset * 2) - (dblFlangeThickness * 2)

                Case BeltPitch.H_Pitch_0_500in
                    Return dblPulleyWidth - (dblFlangeInset * 2) - (dblFlangeThickness * 2)

                Case BeltPitch.XH_Pitch_0_875in
                    Return dblPulleyWidth - (dblFlangeInset * 2) - (dblFlangeThickness * 2)

                Case BeltPitch.HTS_8mm
                    Return dblPulleyWidth - (dblFlangeInset * 2) - (dblFlangeThickness * 2)
                Case BeltPitch.HTS_14mm
                    Return dblPulleyWidth - (dblFlangeInset * 2) - (dblFlangeThickness * 2)
                Case BeltPitch.HTD_3mm
                    Return dblPulleyWidth - (dblFlangeInset * 2) - (dblFlangeThickness * 2)
                Case BeltPitch.HTD_5mm
                    Return dblPulleyWidth - (dblFlangeInset * 2) - (dblFlangeThickness * 2)
                Case BeltPitch.HTD_8mm
                    Return dblPulleyWidth - (dblFlangeInset * 2) - (dblFlangeThickness * 2)
                Case BeltPitch.HTD_14mm
                    Return dblPulleyWidth - (dblFlangeInset * 2) - (dblFlangeThickness * 2)

                ' Tooth profile specified by DIN 7721, Section 10
                Case BeltPitch.T_2_5_Form_SE_DIN_7721, BeltPitch.T_2_5_Form_N_DIN_7721
                    ' In the DIN branches the band bounds are whole numbers (4, 6, 10, ...),
                    ' whereas the MXL and XXL bounds are fractions below 1. The same dblBeltWidth
                    ' is therefore tested against very different scales depending on the pitch.
                    Select Case dblBeltWidth
                        Case <= 4
                            ' n / 254 × Inch scales a whole number to tenths of it. Here 55 / 254
                            ' ≈ 0.2165 in Inch units.
                            Return (55.0 / 254) * Inch
                        Case <= 6
                            Return (75.0 / 254) * Inch
                        Case <= 10
                            Return (115.0 / 254) * Inch
                        Case Else
                            ' A T 2.5 belt wider than 10 falls back to the narrowest band's width,
                            ' not the widest. T 5, T 10 and T 20 do the same below.
                            Return (55.0 / 254) * Inch
                    End Select
                ' Tooth profile specified by DIN 7721, Section 10
                Case BeltPitch.T_5_Form_SE_DIN_7721, BeltPitch.T_5_Form_N_DIN_7721
                    Select Case dblBeltWidth
                        Case <= 6
                            Return (75.0 / 254) * Inch
                        Case <= 10
                            Return (115.0 / 254) * Inch
                        Case <= 16
                            Return (175.0 / 254) * Inch
                        Case <= 25
                            Return (265.0 / 254) * Inch
                        Case Else
                            Return (75.0 / 254) * Inch
                    End Select
                ' Tooth profile specified by DIN 7721, Section 10
                Case BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721
                    Select Case dblBeltWidth
                        Case <= 16
                            Return (180.0 / 254) * Inch
                        Case <= 25
                            Return (270.0 / 254) * Inch
                        Case <= 32
                            Return (340.0 / 254) * Inch
                        Case <= 50
                            Return (520.0 / 254) * Inch
                        Case Else
                            Return (180.0 / 254) * Inch
                    End Select
                ' Tooth profile specified by DIN 7721, Section 10
                Case BeltPitch.T_20_Form_SE_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                    Select Case dblBeltWidth
                        Case <= 32
                            Return (340.0 / 254) * Inch
                        Case <= 50
                            Return (520.0 / 254) * Inch
                        Case <= 75
                            Return (770.0 / 254) * Inch
                        Case <= 100
                            Return (1020.0 / 254) * Inch
                        Case Else
                            Return (340.0 / 254) * Inch
                    End Select

                ' The Gates PowerGrip branches use the same n / 254 scaling as the DIN branches.
                Case BeltPitch.Gates_PowerGrip_GT_2mm
                    Select Case dblBeltWidth
                        Case <= 4
                            Return (55.0 / 254) * Inch
                        Case <= 6
                            Return (75 / 254) * Inch
                        Case <= 9
                            Return (105 / 254) * Inch
                        ' Unlike the DIN branches, a Gates belt wider than the top band gets a
                        ' tooth width of 0.
                        Case Else
                            Return 0
                    End Select
                Case BeltPitch.Gates_PowerGrip_GT_3mm
                    Select Case dblBeltWidth
                        Case <= 6
                            Return (75 / 254) * Inch
                        Case <= 9
                            Return (105 / 254) * Inch
                        Case <= 15
                            Return (165 / 254) * Inch
                        Case Else
                            Return 0
                    End Select
                Case BeltPitch.Gates_PowerGrip_GT_5mm
                    Select Case dblBeltWidth
                        Case <= 9
                            Return (110 / 254) * Inch
                        Case <= 15
                            Return (170 / 254) * Inch
                        Case <= 25
                            Return (270 / 254) * Inch
                        Case Else
                            Return 0
                    End Select
                Case BeltPitch.Gates_PowerGrip_GT_8mm
                    Select Case dblBeltWidth
                        Case <= 20
                            Return (220 / 254) * Inch
                        Case <= 30
                            Return (320 / 254) * Inch
                        Case <= 50
                            Return (520 / 254) * Inch
                        Case <= 85
                            Return (870 / 254) * Inch
                        Case Else
                            Return 0
                    End Select
                Case BeltPitch.Gates_PowerGrip_GT_14mm
                    Select Case dblBeltWidth
                        Case <= 40
                            Return (420 / 254) * Inch
                        Case <= 55
                            Return (570 / 254) * Inch
                        Case <= 85
                            Return (870 / 254) * Inch
                        Case <= 115
                            Return (1170 / 254) * Inch
                        Case <= 170
                            Return (1710 / 254) * Inch
                        Case Else
                            Return 0
                    End Select
                Case BeltPitch.Gates_PowerGrip_GT_20mm
                    Select Case dblBeltWidth
                        Case <= 115
                            Return (1200 / 254) * Inch
                        Case <= 170
                            Return (1750 / 254) * Inch
                        Case <= 230
                            Return (2350 / 254) * Inch
                        Case <= 290
                            Return (3000 / 254) * Inch
                        Case <= 340
                            Return (3500 / 254) * Inch
                        Case Else
                            Return 0
                    End Select
                ' The PolyChain branches divide by 25.4 rather than 254. For example, 14 / 25.4 ≈
                ' 0.551 in Inch units.
                Case BeltPitch.Gates_PolyChain_GT_8mm
                    Select Case dblBeltWidth
                        Case <= 12
                            Return (14 / 25.4) * Inch
                        Case <= 21
                            Return (23 / 25.4) * Inch
                        Case <= 36
                            Return (38 / 25.4) * Inch
                        Case <= 62
                            Return (64 / 25.4) * Inch
                        Case Else
                            Return 0
                    End Select
                Case BeltPitch.Gates_PolyChain_GT_14mm
                    Select Case dblBeltWidth
                        Case <= 20
                            Return (22 / 25.4) * Inch
                        Case <= 37
                            Return (39 / 25.4) * Inch
                        Case <= 68
                            Return (70 / 25.4) * Inch
                        Case <= 90
                            Return (92 / 25.4) * Inch
                        Case <= 125
                            Return (127 / 25.4) * Inch
                        Case Else
                            Return 0
                    End Select

                Case Else
                    ' Pitches with no branch here, such as any pitch not in the enum cases above,
                    ' get a tooth width of 0.
                    Return 0
            End Select

        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblFaceWidth As Double
        Get
            ' The face width is the full pulley width, with no flange inset or flange thickness
            ' removed, unlike the flanged branches of dblToothWidth.
            Return dblPulleyWidth
        End Get
    End Property
#End Region

End Class
