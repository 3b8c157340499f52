' Works out a toothed belt pulley's axial width and tooth-profile dimensions from the selected
' belt pitch, belt width, flange option and tooth count. Each property is a read-only lookup or
' formula evaluated on every read, and none caches a result. The diameter properties chain
' together: dblMinorDiameter and dblWholeDepth both rest on dblBlankOD and dblThk, and
' dblTipRadius and dblRootRadius pass through dblRt and dblRb. Reading dblPulleyWidth, or
' dblMidPlane which calls it, can also rewrite Belt_Width when the current width is not in that
' pitch's table. Callers should therefore read the width before anything that depends on
' Belt_Width.
Imports System.ComponentModel

Partial Public Class GearBelt
    Inherits HubBore


    ''' <summary>
    ''' Browsable(False) hides this property from property grids that honour BrowsableAttribute. The
    ''' Get block fills the property's implicit return variable by assigning to the name
    ''' dblPulleyWidth, so those assignments never reach the empty Set block. The result is a plain
    ''' number times Inch, or a sum of other dimension properties when a flange formula applies.
    ''' </summary>
    <Browsable(False)>
    Public Property dblPulleyWidth As Double

        Get
            ' Set the pulley width based on pitch and selected belt width
            Select Case Belt_Pitch
                ' Cast flanges replace the table entirely. The width is two flange thicknesses
                ' plus the tooth width, and Belt_Width is left untouched. For example, a tooth
                ' width of 0.25 and a flange thickness of 0.03 give 0.31.
                Case Is = BeltPitch.MXL_Pitch_0_080in
                    ' Or is not short-circuiting here, so both comparisons are evaluated. Both are
                    ' simple enum tests, so this has no side effect.
                    If Flange_Creation = FlangeCreation.Cast_Flange Or Flange_Creation = FlangeCreation.Single_Cast_Flange Then
                        dblPulleyWidth = dblFlangeThickness * 2 + dblToothWidth
                    Else

                        ' Range tables pick the first Case whose upper bound is at or above
                        ' dblBeltWidth. The bounds are bare numbers, not multiplied by Inch, so
                        ' the belt width is compared as given. Zero or negative widths land in the
                        ' first bucket. For example, 0.2 skips the 0.125 and 0.188 bounds and
                        ' matches 0.250, giving 0.389 * Inch.
                        Select Case dblBeltWidth
                            Case Is <= 0.125
                                dblPulleyWidth = 0.26 * Inch
                            Case Is <= 0.188
                                dblPulleyWidth = 0.389 * Inch
                            Case Is <= 0.250
                                dblPulleyWidth = 0.389 * Inch
                            Case Is <= 0.313
                                dblPulleyWidth = 0.514 * Inch
                            Case Is <= 0.375
                                dblPulleyWidth = 0.514 * Inch
                            ' Any width above the largest bound resets Belt_Width to a supported
                            ' label as a side effect of reading this property. The label matches
                            ' the bucket whose width is returned, so label and width stay
                            ' consistent.
                            Case Else
                                Belt_Width = "0.313in Belt Width"
                                dblPulleyWidth = 0.514 * Inch
                        End Select

                    End If

                ' XXL has no flange handling. A width of 0.5 falls into the 0.625 bucket (0.764 *
                ' Inch). A width of 0.7 resets the label to 0.250 and returns that bucket's 0.389
                ' * Inch.
                Case Is = BeltPitch.XXL_Pitch_0_0816in
                    Select Case dblBeltWidth
                        Case Is <= 0.125
                            dblPulleyWidth = 0.26 * Inch
                        Case Is <= 0.188
                            dblPulleyWidth = 0.389 * Inch
                        Case Is <= 0.250
                            dblPulleyWidth = 0.389 * Inch
                        Case Is <= 0.625
                            dblPulleyWidth = 0.764 * Inch
                        Case Else
                            Belt_Width = "0.250in Belt Width"
                            dblPulleyWidth = 0.389 * Inch
                    End Select

                ' XL returns one fixed width whatever dblBeltWidth or the flange option is, and it
                ' never resets Belt_Width.
                Case Is = BeltPitch.XL_Pitch_0_200in
                    dblPulleyWidth = 0.5625 * Inch

                ' L pitch uses three buckets. For example, 0.6 matches the 0.750 bound, giving 1.0
                ' * Inch, and 1.2 falls to the 0.500 label with 0.75 * Inch.
                Case Is = BeltPitch.L_Pitch_0_375in
                    Select Case dblBeltWidth
                        Case Is <= 0.500
                            dblPulleyWidth = 0.75 * Inch
                        Case Is <= 0.750
                            dblPulleyWidth = 1.0 * Inch
                        Case Is <= 1.000
                            dblPulleyWidth = 1.25 * Inch
                        Case Else
                            Belt_Width = "0.500in Belt Width"
                            dblPulleyWidth = 0.75 * Inch
                    End Select

                ' The 0.750 and 1.0 buckets share a width. Tracing 1.2: it fails both of those
                ' bounds, matches 1.5 and gives 1.8125 * Inch. Tracing 4.0: it goes to Case Else,
                ' which sets the 1.000 label and returns 1.3125 * Inch.
                Case Is = BeltPitch.H_Pitch_0_500in
                    Select Case dblBeltWidth
                        Case Is <= 0.750
                            dblPulleyWidth = 1.3125 * Inch
                        Case Is <= 1.0
                            dblPulleyWidth = 1.3125 * Inch
                        Case Is <= 1.5
                            dblPulleyWidth = 1.8125 * Inch
                        Case Is <= 2.0
                            dblPulleyWidth = 2.34375 * Inch
                        Case Is <= 3.0
                            dblPulleyWidth = 3.375 * Inch
                        Case Else
                            Belt_Width = "1.000in Belt Width"
                            dblPulleyWidth = 1.3125 * Inch
                    End Select

                ' XH starts at a 2.0 bound, so any narrower width still gets the 2.5625 * Inch
                ' pulley.
                Case Is = BeltPitch.XH_Pitch_0_875in
                    Select Case dblBeltWidth
                        Case Is <= 2.0
                            dblPulleyWidth = 2.5625 * Inch
                        Case Is <= 3.0
                            dblPulleyWidth = 3.625 * Inch
                        Case Is <= 4.0
                            dblPulleyWidth = 4.6875 * Inch
                        Case Else
                            Belt_Width = "2.000in Belt Width"
                            dblPulleyWidth = 2.5625 * Inch
                    End Select

                ' This 8 mm pitch and the other range tables down to the 14 mm one below never
                ' apply the flange formula. Their result depends only on dblBeltWidth.
                Case Is = BeltPitch.HTS_8mm
                    Select Case dblBeltWidth
                        Case Is <= 20.0
                            dblPulleyWidth = 1.125 * Inch
                        Case Is <= 30.0
                            dblPulleyWidth = 1.5 * Inch
                        Case Is <= 50.0
                            dblPulleyWidth = 2.375 * Inch
                        Case Is <= 85.0
                            dblPulleyWidth = 3.75 * Inch
                        Case Else
                            Belt_Width = "20mm Belt Width"
                            dblPulleyWidth = 1.125 * Inch
                    End Select

                ' Same bucket scheme with five bounds. A width of 100 matches the 115 bound and
                ' gives 5.25 * Inch, while 200 resets to the 40 mm label.
                Case Is = BeltPitch.HTS_14mm
                    Select Case dblBeltWidth
                        Case Is <= 40.0
                            dblPulleyWidth = 2.125 * Inch
                        Case Is <= 55.0
                            dblPulleyWidth = 2.75 * Inch
                        Case Is <= 85.0
                            dblPulleyWidth = 4.0 * Inch
                        Case Is <= 115.0
                            dblPulleyWidth = 5.25 * Inch
                        Case Is <= 170.0
                            dblPulleyWidth = 7.375 * Inch
                        Case Else
                            Belt_Width = "40mm Belt Width"
                            dblPulleyWidth = 2.125 * Inch
                    End Select

                ' This 3 mm pitch has only two buckets, so anything above 15 resets to the 9 mm
                ' label and width.
                Case Is = BeltPitch.HTD_3mm
                    Select Case dblBeltWidth
                        Case Is <= 9.0
                            dblPulleyWidth = 0.504 * Inch
                        Case Is <= 15.0
                            dblPulleyWidth = 0.768 * Inch
                        Case Else
                            Belt_Width = "9mm Belt Width"
                            dblPulleyWidth = 0.504 * Inch
                    End Select

                ' Unlike most tables, the fallback here resets to the middle entry. The label
                ' becomes 15mm and the width is that bucket's 0.807 * Inch.
                Case Is = BeltPitch.HTD_5mm
                    Select Case dblBeltWidth
                        Case Is <= 9.0
                            dblPulleyWidth = 0.57 * Inch
                        Case Is <= 15.0
                            dblPulleyWidth = 0.807 * Inch
                        Case Is <= 25.0
                            dblPulleyWidth = 1.2 * Inch
                        Case Else
                            Belt_Width = "15mm Belt Width"
                            dblPulleyWidth = 0.807 * Inch
                    End Select

                ' The bucket layout matches the 8 mm pitch above, but the constants differ
                ' slightly, so the two pitches are not interchangeable.
                Case Is = BeltPitch.HTD_8mm
                    Select Case dblBeltWidth
                        Case Is <= 20.0
                            dblPulleyWidth = 1.102362205 * Inch
                        Case Is <= 30.0
                            dblPulleyWidth = 1.496062992 * Inch
                        Case Is <= 50.0
                            dblPulleyWidth = 2.362204724 * Inch
                        Case Is <= 85.0
                            dblPulleyWidth = 3.74015748 * Inch
                        Case Else
                            Belt_Width = "20mm Belt Width"
                            dblPulleyWidth = 1.102362205 * Inch
                    End Select

                ' The layout parallels the 14 mm table above with slightly different constants,
                ' and widths above 170 reset to the 40 mm label.
                Case Is = BeltPitch.HTD_14mm
                    Select Case dblBeltWidth
                        Case Is <= 40.0
                            dblPulleyWidth = 2.125984252 * Inch
                        Case Is <= 55.0
                            dblPulleyWidth = 2.755905512 * Inch
                        Case Is <= 85.0
                            dblPulleyWidth = 4.015748031 * Inch
                        Case Is <= 115.0
                            dblPulleyWidth = 5.236220472 * Inch
                        Case Is <= 170.0
                            dblPulleyWidth = 7.362204724 * Inch
                        Case Else
                            Belt_Width = "40mm Belt Width"
                            dblPulleyWidth = 2.125984252 * Inch
                    End Select

                ' The SE and N forms of each T-series pitch share one table. The form only matters
                ' for dblThk further down.
                Case Is = BeltPitch.T_2_5_Form_SE_DIN_7721, BeltPitch.T_2_5_Form_N_DIN_7721
                    Select Case dblBeltWidth
                        Case Is <= 4.0
                            dblPulleyWidth = 0.31496062992125984 * Inch
                        Case Is <= 6.0
                            dblPulleyWidth = 0.3937007874015748 * Inch
                        Case Is <= 10.0
                            dblPulleyWidth = 0.5511811023622047 * Inch
                        Case Else
                            Belt_Width = "4mm Belt Width"
                            dblPulleyWidth = 0.31496062992125984 * Inch
                    End Select
                    ' With no flange, the table width is kept, because the right-hand
                    ' dblPulleyWidth reads the Get block's own return variable.
                    If Flange_Creation = FlangeCreation.No_Flange Then
                        dblPulleyWidth = dblPulleyWidth
                    Else
                        ' With any flange option other than No_Flange, the table width is
                        ' discarded. The lookup above then only serves to reset Belt_Width for
                        ' unsupported widths. For example, a tooth width of 0.5, a flange
                        ' thickness of 0.06 and an inset of 0.02 give 0.5 + 0.12 + 0.04 = 0.66.
                        dblPulleyWidth = dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2
                    End If

                ' Same pattern as T2.5: a range table, then the flange override that replaces the
                ' table width whenever a flange is selected.
                Case Is = BeltPitch.T_5_Form_SE_DIN_7721, BeltPitch.T_5_Form_N_DIN_7721
                    Select Case dblBeltWidth
                        Case Is <= 6.0
                            dblPulleyWidth = 0.3937007874015748 * Inch
                        Case Is <= 10.0
                            dblPulleyWidth = 0.5511811023622047 * Inch
                        Case Is <= 16.0
                            dblPulleyWidth = 0.7874015748031497 * Inch
                        Case Is <= 25.0
                            dblPulleyWidth = 1.141732283464567 * Inch
                        Case Else
                            Belt_Width = "6mm Belt Width"
                            dblPulleyWidth = 0.3937007874015748 * Inch
                    End Select
                    If Flange_Creation = FlangeCreation.No_Flange Then
                        dblPulleyWidth = dblPulleyWidth
                    Else
                        dblPulleyWidth = dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2
                    End If

                ' From here on, several tables accept only listed widths instead of ranges. Any
                ' width between two entries, such as 20 for this pitch, goes to Case Else and is
                ' forced back to the first entry's label.
                Case Is = BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721
                    ' Rounding to three decimals lets a stored value such as 25.0000001 still
                    ' equal 25. Math.Round on the integer constants simply returns them unchanged.
                    Select Case Math.Round(dblBeltWidth, 3)
                        Case Is = Math.Round(16, 3)
                            dblPulleyWidth = 0.8267716535433072 * Inch
                        Case Is = Math.Round(25, 3)
                            dblPulleyWidth = 1.1811023622047245 * Inch
                        Case Is = Math.Round(32, 3)
                            dblPulleyWidth = 1.4566929133858268 * Inch
                        Case Is = Math.Round(50, 3)
                            dblPulleyWidth = 2.1653543307086616 * Inch
                        Case Else
                            Belt_Width = "16mm Belt Width"
                            dblPulleyWidth = 0.8267716535433072 * Inch
                    End Select
                    If Flange_Creation = FlangeCreation.No_Flange Then
                        dblPulleyWidth = dblPulleyWidth
                    Else
                        dblPulleyWidth = dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2
                    End If

                ' Exact-match table: only 32, 50, 75 and 100 are accepted, and anything else
                ' becomes 32 mm. The flange override then applies as in the other T-series
                ' pitches.
                Case Is = BeltPitch.T_20_Form_SE_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                    Select Case Math.Round(dblBeltWidth, 3)
                        Case Is = Math.Round(32, 3)
                            dblPulleyWidth = 1.4960629921259843 * Inch
                        Case Is = Math.Round(50, 3)
                            dblPulleyWidth = 2.204724409448819 * Inch
                        Case Is = Math.Round(75, 3)
                            dblPulleyWidth = 3.188976377952756 * Inch
                        Case Is = Math.Round(100, 3)
                            dblPulleyWidth = 4.1732283464566935 * Inch
                        Case Else
                            Belt_Width = "32mm Belt Width"
                            dblPulleyWidth = 1.4960629921259843 * Inch
                    End Select
                    If Flange_Creation = FlangeCreation.No_Flange Then
                        dblPulleyWidth = dblPulleyWidth
                    Else
                        dblPulleyWidth = dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2
                    End If

                ' This 2 mm pitch returns to range buckets, so 5 matches the 6.0 bound and gives
                ' the 6 mm width. Widths above 9 reset to the 4 mm label.
                Case Is = BeltPitch.Gates_PowerGrip_GT_2mm
                    Select Case dblBeltWidth

                        Case Is <= 4.0
                            dblPulleyWidth = 0.15748031496062992 * Inch
                        Case Is <= 6.0
                            dblPulleyWidth = 0.2362204724409449 * Inch
                        Case Is <= 9.0
                            dblPulleyWidth = 0.35433070866141736 * Inch
                        Case Else
                            Belt_Width = "4mm Belt Width"
                            dblPulleyWidth = 0.15748031496062992 * Inch
                    End Select
                    If Flange_Creation = FlangeCreation.No_Flange Then
                        dblPulleyWidth = dblPulleyWidth
                    Else
                        dblPulleyWidth = dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2
                    End If

                ' Range buckets for the 3 mm pitch. Zero or tiny widths take the 6 mm entry, and
                ' anything above 15 resets to it.
                Case Is = BeltPitch.Gates_PowerGrip_GT_3mm
                    Select Case dblBeltWidth
                        Case Is <= 6.0
                            dblPulleyWidth = 0.2362204724409449 * Inch
                        Case Is <= 9.0
                            dblPulleyWidth = 0.35433070866141736 * Inch
                        Case Is <= 15.0
                            dblPulleyWidth = 0.5905511811023623 * Inch
                        Case Else
                            Belt_Width = "6mm Belt Width"
                            dblPulleyWidth = 0.2362204724409449 * Inch
                    End Select
                    If Flange_Creation = FlangeCreation.No_Flange Then
                        dblPulleyWidth = dblPulleyWidth
                    Else
                        dblPulleyWidth = dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2
                    End If

                ' From this 5 mm pitch through the remaining metric pitches, the tables are
                ' exact-match again. A width of 12, for example, is not listed, so it becomes the
                ' 9 mm label and width.
                Case Is = BeltPitch.Gates_PowerGrip_GT_5mm
                    Select Case Math.Round(dblBeltWidth, 3)
                        Case Is = Math.Round(9, 3)
                            dblPulleyWidth = 0.35433070866141736 * Inch
                        Case Is = Math.Round(15, 3)
                            dblPulleyWidth = 0.5905511811023623 * Inch
                        Case Is = Math.Round(25, 3)
                            dblPulleyWidth = 0.984251968503937 * Inch
                        Case Else
                            Belt_Width = "9mm Belt Width"
                            dblPulleyWidth = 0.35433070866141736 * Inch
                    End Select
                    If Flange_Creation = FlangeCreation.No_Flange Then
                        dblPulleyWidth = dblPulleyWidth
                    Else
                        dblPulleyWidth = dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2
                    End If

                ' Exact-match table: 20, 30, 50 and 85 are accepted, and all other widths reset to
                ' 20 mm before the flange check.
                Case Is = BeltPitch.Gates_PowerGrip_GT_8mm
                    Select Case Math.Round(dblBeltWidth, 3)
                        Case Is = Math.Round(20, 3)
                            dblPulleyWidth = 0.7874015748031497 * Inch
                        Case Is = Math.Round(30, 3)
                            dblPulleyWidth = 1.1811023622047245 * Inch
                        Case Is = Math.Round(50, 3)
                            dblPulleyWidth = 1.968503937007874 * Inch
                        Case Is = Math.Round(85, 3)
                            dblPulleyWidth = 3.346456692913386 * Inch
                        Case Else
                            Belt_Width = "20mm Belt Width"
                            dblPulleyWidth = 0.7874015748031497 * Inch
                    End Select
                    If Flange_Creation = FlangeCreation.No_Flange Then
                        dblPulleyWidth = dblPulleyWidth
                    Else
                        dblPulleyWidth = dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2
                    End If

                ' Five accepted widths. A value such as 60 is not 55 after rounding to three
                ' places, so it falls back to 40 mm.
                Case Is = BeltPitch.Gates_PowerGrip_GT_14mm
                    Select Case Math.Round(dblBeltWidth, 3)
                        Case Is = Math.Round(40, 3)
                            dblPulleyWidth = 1.5748031496062993 * Inch
                        Case Is = Math.Round(55, 3)
                            dblPulleyWidth = 2.1653543307086616 * Inch
                        Case Is = Math.Round(85, 3)
                            dblPulleyWidth = 3.346456692913386 * Inch
                        Case Is = Math.Round(115, 3)
                            dblPulleyWidth = 4.52755905511811 * Inch
                        Case Is = Math.Round(170, 3)
                            dblPulleyWidth = 6.692913385826772 * Inch
                        Case Else
                            Belt_Width = "40mm Belt Width"
                            dblPulleyWidth = 1.5748031496062993 * Inch
                    End Select
                    If Flange_Creation = FlangeCreation.No_Flange Then
                        dblPulleyWidth = dblPulleyWidth
                    Else
                        dblPulleyWidth = dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2
                    End If

                ' The smallest accepted width here is 115, so every narrower value, including
                ' zero, is forced to the 115 mm label.
                Case Is = BeltPitch.Gates_PowerGrip_GT_20mm
                    Select Case Math.Round(dblBeltWidth, 3)
                        Case Is = Math.Round(115, 3)
                            dblPulleyWidth = 4.724409448818898 * Inch
                        Case Is = Math.Round(170, 3)
                            dblPulleyWidth = 6.889763779527559 * Inch
                        Case Is = Math.Round(230, 3)
                            dblPulleyWidth = 9.25196850393701 * Inch
                        Case Is = Math.Round(290, 3)
                            dblPulleyWidth = 11.811023622047244 * Inch
                        Case Is = Math.Round(340, 3)
                            dblPulleyWidth = 13.779527559055119 * Inch
                        Case Else
                            Belt_Width = "115mm Belt Width"
                            dblPulleyWidth = 4.724409448818898 * Inch
                    End Select
                    If Flange_Creation = FlangeCreation.No_Flange Then
                        dblPulleyWidth = dblPulleyWidth
                    Else
                        dblPulleyWidth = dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2
                    End If

                ' Exact-match widths of 12, 21, 36 and 62. Unlisted values fall back to 12 mm,
                ' after which a selected flange still overrides the width.
                Case Is = BeltPitch.Gates_PolyChain_GT_8mm
                    Select Case Math.Round(dblBeltWidth, 3)
                        Case Is = Math.Round(12, 3)
                            dblPulleyWidth = 0.4724409448818898 * Inch
                        Case Is = Math.Round(21, 3)
                            dblPulleyWidth = 0.8267716535433072 * Inch
                        Case Is = Math.Round(36, 3)
                            dblPulleyWidth = 1.4173228346456694 * Inch
                        Case Is = Math.Round(62, 3)
                            dblPulleyWidth = 2.440944881889764 * Inch
                        Case Else
                            Belt_Width = "12mm Belt Width"
                            dblPulleyWidth = 0.4724409448818898 * Inch
                    End Select
                    If Flange_Creation = FlangeCreation.No_Flange Then
                        dblPulleyWidth = dblPulleyWidth
                    Else
                        dblPulleyWidth = dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2
                    End If

                ' Exact-match widths of 20, 37, 68, 90 and 125. Any other value falls back to 20
                ' mm.
                Case Is = BeltPitch.Gates_PolyChain_GT_14mm
                    Select Case Math.Round(dblBeltWidth, 3)
                        Case Is = Math.Round(20, 3)
                            dblPulleyWidth = 0.7874015748031497 * Inch
                        Case Is = Math.Round(37, 3)
                            dblPulleyWidth = 1.4566929133858268 * Inch
                        Case Is = Math.Round(68, 3)
                            dblPulleyWidth = 2.677165354330709 * Inch
                        Case Is = Math.Round(90, 3)
                            dblPulleyWidth = 3.5433070866141736 * Inch
                        Case Is = Math.Round(125, 3)
                            dblPulleyWidth = 4.921259842519685 * Inch
                        Case Else
                            Belt_Width = "20mm Belt Width"
                            dblPulleyWidth = 0.7874015748031497 * Inch
                    End Select
                    If Flange_Creation = FlangeCreation.No_Flange Then
                        dblPulleyWidth = dblPulleyWidth
                    Else
                        dblPulleyWidth = dblToothWidth + dblFlangeThickness * 2 + dblFlangeInset * 2
                    End If

                ' Any pitch not listed above falls here. The width is XL's fixed 0.5625 * Inch,
                ' and Belt_Width is set to the 0.500 label.
                Case Else
                    Belt_Width = "0.500in Belt Width"
                    dblPulleyWidth = 0.5625 * Inch
            End Select
        End Get
        Set(value As Double)
        End Set
    End Property

    ''' <summary>
    ''' Half the pulley width, computed by reading dblPulleyWidth. Reading the mid-plane therefore
    ''' carries the same possible Belt_Width reset.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblMidPlane As Double
        Get
            dblMidPlane = dblPulleyWidth / 2.0#
        End Get

    End Property

    ''' <summary>
    ''' Per-pitch tip radius as a constant times Inch. Six listed pitches return exactly 0.0, and
    ''' pitches not named, including the later metric ones, get the Case Else default.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblRt As Double
        Get
            Select Case Belt_Pitch
                Case Is = BeltPitch.MXL_Pitch_0_080in
                    dblRt = 0.005 * Inch
                Case Is = BeltPitch.XXL_Pitch_0_0816in
                    dblRt = 0.005 * Inch
                Case Is = BeltPitch.XL_Pitch_0_200in
                    dblRt = 0.025 * Inch
                Case Is = BeltPitch.L_Pitch_0_375in
                    dblRt = 0.046 * Inch
                Case Is = BeltPitch.H_Pitch_0_500in
                    dblRt = 0.0625 * Inch
                Case Is = BeltPitch.XH_Pitch_0_875in
                    dblRt = 0.09375 * Inch
                Case Is = BeltPitch.T_2_5_Form_SE_DIN_7721, BeltPitch.T_2_5_Form_N_DIN_7721
                    dblRt = 0.011811023622047244 * Inch
                Case Is = BeltPitch.T_5_Form_SE_DIN_7721, BeltPitch.T_5_Form_N_DIN_7721
                    dblRt = 0.023622047244094488 * Inch
                Case Is = BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721
                    dblRt = 0.03149606299212599 * Inch
                Case Is = BeltPitch.T_20_Form_SE_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                    dblRt = 0.047244094488188976 * Inch
                ' These six pitches return a bare 0.0 with no Inch factor, so downstream code that
                ' tests for zero sees an exact zero.
                Case Is = BeltPitch.HTS_8mm, BeltPitch.HTS_14mm, BeltPitch.HTD_3mm, BeltPitch.HTD_5mm, BeltPitch.HTD_8mm, BeltPitch.HTD_14mm
                    dblRt = 0.0
                ' This default also covers the 2 mm to 20 mm pitches and the two remaining 8 mm
                ' and 14 mm pitches that the pulley-width table lists, because they have no case
                ' here.
                Case Else
                    dblRt = 0.025 * Inch
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Root radius, keyed the same way as dblRt. The same six pitches return 0.0, and unlisted
    ''' pitches get a separate default of 0.015625 * Inch.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblRb As Double
        Get
            Select Case Belt_Pitch
                Case Is = BeltPitch.MXL_Pitch_0_080in
                    dblRb = 0.012 * Inch
                Case Is = BeltPitch.XXL_Pitch_0_0816in
                    dblRb = 0.012 * Inch
                Case Is = BeltPitch.XL_Pitch_0_200in
                    dblRb = 0.024 * Inch
                Case Is = BeltPitch.L_Pitch_0_375in
                    dblRb = 0.034 * Inch
                Case Is = BeltPitch.H_Pitch_0_500in
                    dblRb = 0.058 * Inch
                Case Is = BeltPitch.XH_Pitch_0_875in
                    dblRb = 0.079 * Inch
                Case Is = BeltPitch.T_2_5_Form_SE_DIN_7721, BeltPitch.T_2_5_Form_N_DIN_7721
                    dblRb = 0.007874015748031498 * Inch
                Case Is = BeltPitch.T_5_Form_SE_DIN_7721, BeltPitch.T_5_Form_N_DIN_7721
                    dblRb = 0.015748031496062995 * Inch
                Case Is = BeltPitch.T_10_Form_SE_DIN_7721, BeltPitch.T_10_Form_N_DIN_7721
                    dblRb = 0.023622047244094488 * Inch
                Case Is = BeltPitch.T_20_Form_SE_DIN_7721, BeltPitch.T_20_Form_N_DIN_7721
                    dblRb = 0.03149606299212599 * Inch
                ' An exact zero for the same six pitches as dblRt, so tip and root radii stay
                ' paired.
                Case Is = BeltPitch.HTS_8mm, BeltPitch.HTS_14mm, BeltPitch.HTD_3mm, BeltPitch.HTD_5mm, BeltPitch.HTD_8mm, BeltPitch.HTD_14mm
                    dblRb = 0.0
                ' The default root radius differs from the default tip radius (0.015625 versus
                ' 0.025 times Inch), so unlisted pitches get unequal tip and root rounding.
                Case Else
                    dblRb = 0.015625 * Inch
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns a bare number, never scaled by Inch. It is the only value here besides
    ''' dblToothThicknessAtPitchDia that depends on intNumberOfTeeth.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblPA As Double
        Get
            Select Case Belt_Pitch
                Case Is = BeltPitch.MXL_Pitch_0_080in
                    ' The MXL value switches at 23 teeth. For example, 20 teeth give 56 and 24
                    ' teeth give 40, and the same 23-tooth threshold drives the MXL tooth
                    ' thickness below.
                    If intNumberOfTeeth <= 23 Then
                        dblPA = 56
                    Else
                        dblPA = 40
                    End If
                Case Is = BeltPitch.XXL_Pitch_0_0816in
                    dblPA = 40
                Case Is = BeltPitch.XL_Pitch_0_200in
                    dblPA = 50
                Case Is = BeltPitch.L_Pitch_0_375in
                    dblPA = 40
                Case Is = BeltPitch.H_Pitch_0_500in
                    dblPA = 40
                Case Is = BeltPitch.XH_Pitch_0_875in
                    dblPA = 40
                ' Exact zero for the same six pitches that have no tip or root radius.
                Case Is = BeltPitch.HTS_8mm, BeltPitch.HTS_14mm, BeltPitch.HTD_3mm, BeltPitch.HTD_5mm, BeltPitch.HTD_8mm, BeltPitch.HTD_14mm
                    dblPA = 0.0
                ' The T-series and all other metric pitches not listed take 50, the same as XL.
                Case Else
                    dblPA = 50
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The minor diameter is the blank outside diameter minus twice the tooth depth. For example,
    ''' with XL's dblThk of 0.055 * Inch and a blank OD of 2.0 * Inch, the result is 1.89 * Inch.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblMinorDiameter As Double
        Get
            dblMinorDiameter = dblBlankOD - (2.0 * dblThk)
        End Get
    End Property


    ''' <summary>
    ''' The major diameter is the blank OD itself, so it and the minor diameter move together when
    ''' the blank changes.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblMajorDiameter As Double
        Get
            dblMajorDiameter = dblBlankOD
        End Get
    End Property

    ''' <summary>
    ''' Half the difference between the major and minor diameters. Since the minor diameter is the
    ''' major diameter minus 2 * dblThk, this equals dblThk up to rounding: 2.0 and 1.89 give 0.055.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblWholeDepth As Double
        Get
            dblWholeDepth = (dblMajorDiameter - dblMinorDiameter) / 2.0
        End Get
    End Property

    ''' <summary>
    ''' Alias of dblRt, so it returns zero for the same six pitches.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblTipRadius As Double
        Get
            dblTipRadius = dblRt
        End Get
    End Property

    ''' <summary>
    ''' Alias of dblRb, following its defaults and zero cases.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblRootRadius As Double
        Get
            dblRootRadius = dblRb
        End Get
    End Property

    ''' <summary>
    ''' Only the six inch pitches from MXL to XH get a nonzero tooth thickness. Every other pitch,
    ''' listed or not, returns 0.0 * Inch.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblToothThicknessAtPitchDia As Double
        Get
            Select Case Belt_Pitch
                Case Is = BeltPitch.MXL_Pitch_0_080in
                    ' Same 23-tooth split as dblPA. For example, a 23-tooth MXL pulley takes the
                    ' thinner 0.01878 value, and 24 teeth take 0.02802.
                    If intNumberOfTeeth <= 23 Then
                        dblToothThicknessAtPitchDia = 0.01878 * Inch
                    Else
                        dblToothThicknessAtPitchDia = 0.02802 * Inch
                    End If
                Case Is = BeltPitch.XXL_Pitch_0_0816in
                    dblToothThicknessAtPitchDia = 0.03400 * Inch
                Case Is = BeltPitch.XL_Pitch_0_200in
                    dblToothThicknessAtPitchDia = 0.08938 * Inch
                Case Is = BeltPitch.L_Pitch_0_375in
                    dblToothThicknessAtPitchDia = 0.18093 * Inch
                Case Is = BeltPitch.H_Pitch_0_500in
                    dblToothThicknessAtPitchDia = 0.23910 * Inch
                Case Is = BeltPitch.XH_Pitch_0_875in
                    dblToothThicknessAtPitchDia = 0.33869 * Inch
                ' Each remaining explicit case returns the same zero as Case Else, so adding a
                ' pitch here changes nothing unless its value is nonzero.
                Case Is = BeltPitch.HTS_8mm
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.HTS_14mm
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.HTD_3mm
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.HTD_5mm
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.HTD_8mm
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.HTD_14mm
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.T_2_5_Form_SE_DIN_7721
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.T_5_Form_SE_DIN_7721
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.T_10_Form_SE_DIN_7721
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.T_20_Form_SE_DIN_7721
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.T_2_5_Form_N_DIN_7721
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.T_5_Form_N_DIN_7721
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.T_10_Form_N_DIN_7721
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.T_20_Form_N_DIN_7721
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.Gates_PowerGrip_GT_2mm
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.Gates_PowerGrip_GT_3mm
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.Gates_PowerGrip_GT_5mm
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.Gates_PowerGrip_GT_8mm
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.Gates_PowerGrip_GT_14mm
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.Gates_PowerGrip_GT_20mm
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.Gates_PolyChain_GT_8mm
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Is = BeltPitch.Gates_PolyChain_GT_14mm
                    dblToothThicknessAtPitchDia = 0.0 * Inch
                Case Else
                    dblToothThicknessAtPitchDia = 0.0 * Inch
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-pitch tooth depth times Inch, read by dblMinorDiameter and, through it, by
    ''' dblWholeDepth. Unlike the radii, every pitch named in the pulley-width table has its own
    ''' explicit entry here.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblThk As Double
        Get
            Select Case Belt_Pitch
                Case Is = BeltPitch.MXL_Pitch_0_080in
                    dblThk = 0.025 * Inch
                Case Is = BeltPitch.XXL_Pitch_0_0816in
                    dblThk = 0.033 * Inch
                Case Is = BeltPitch.XL_Pitch_0_200in
                    dblThk = 0.055 * Inch
                Case Is = BeltPitch.L_Pitch_0_375in
                    dblThk = 0.084 * Inch
                Case Is = BeltPitch.H_Pitch_0_500in
                    dblThk = 0.102 * Inch
                Case Is = BeltPitch.XH_Pitch_0_875in
                    dblThk = 0.271 * Inch
                Case Is = BeltPitch.HTS_8mm
                    dblThk = 0.054 * Inch
                Case Is = BeltPitch.HTS_14mm
                    dblThk = 0.104 * Inch
                Case Is = BeltPitch.HTD_3mm
                    dblThk = 0.02 * Inch
                Case Is = BeltPitch.HTD_5mm
                    dblThk = 0.045 * Inch
                Case Is = BeltPitch.HTD_8mm
                    dblThk = 0.054 * Inch
                Case Is = BeltPitch.HTD_14mm
                    dblThk = 0.104 * Inch
                ' The SE and N forms share a width table but not a depth. For each T-series pitch,
                ' the N form's value is larger. For example, for T5, 0.0492 (SE) is less than
                ' 0.0768 (N), so switching forms shrinks the minor diameter.
                Case Is = BeltPitch.T_2_5_Form_SE_DIN_7721
                    dblThk = 0.029527559055118113 * Inch
                Case Is = BeltPitch.T_5_Form_SE_DIN_7721
                    dblThk = 0.04921259842519685 * Inch
                Case Is = BeltPitch.T_10_Form_SE_DIN_7721
                    dblThk = 0.10236220472440946 * Inch
                Case Is = BeltPitch.T_20_Form_SE_DIN_7721
                    dblThk = 0.20472440944881892 * Inch
                Case Is = BeltPitch.T_2_5_Form_N_DIN_7721
                    dblThk = 0.03937007874015748 * Inch
                Case Is = BeltPitch.T_5_Form_N_DIN_7721
                    dblThk = 0.07677165354330709 * Inch
                Case Is = BeltPitch.T_10_Form_N_DIN_7721
                    dblThk = 0.13385826771653545 * Inch
                Case Is = BeltPitch.T_20_Form_N_DIN_7721
                    dblThk = 0.2362204724409449 * Inch
                Case Is = BeltPitch.Gates_PowerGrip_GT_2mm
                    dblThk = 0.029527559055118113 * Inch
                Case Is = BeltPitch.Gates_PowerGrip_GT_3mm
                    dblThk = 0.047244094488188976 * Inch
                Case Is = BeltPitch.Gates_PowerGrip_GT_5mm
                    dblThk = 0.08110236220472442 * Inch
                Case Is = BeltPitch.Gates_PowerGrip_GT_8mm
                    dblThk = 0.13582677165354332 * Inch
                Case Is = BeltPitch.Gates_PowerGrip_GT_14mm
                    dblThk = 0.2377952755905512 * Inch
                Case Is = BeltPitch.Gates_PowerGrip_GT_20mm
                    dblThk = 0.3346456692913386 * Inch
                Case Is = BeltPitch.Gates_PolyChain_GT_8mm
                    dblThk = 0.10236220472440946 * Inch
                Case Is = BeltPitch.Gates_PolyChain_GT_14mm
                    dblThk = 0.2362204724409449 * Inch
                ' Unlisted pitches fall back to 0.065 * Inch, which differs from every listed
                ' value, so a missing enum case yields this depth rather than an error.
                Case Else
                    dblThk = 0.065 * Inch
            End Select
        End Get
    End Property
End Class
