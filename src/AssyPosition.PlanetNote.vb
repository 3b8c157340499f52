' Builds the text rows of a planetary gear note for the assembly this position belongs to. The
' method reads the planet mode from objAssemblyGearTeq and scans its colAssyPositions to find the
' gear in each role that mode needs. It then lays the values out as fixed-width columns: a mode
' row, a header row naming the gears, then DP, module, tooth count, pitch diameter, addendum,
' dedendum and gear ratio. Each label passes through CadCase before the values are appended. If
' the mode is None, is not one of the listed figures, or any required gear is missing, the result
' is a single-element array holding an empty string.
Partial Public Class AssyPosition

    ''' <summary>
    ''' Returns nine rows (indexes 0 to 8) when every gear the mode needs is found, otherwise the
    ''' one-element default. Callers can rely on getting an array back, never Nothing, but should
    ''' check its length before treating it as a full table.
    ''' </summary>
    Public Function GetPlanetAssemblyNoteText() As String()
        ' The default result is a one-element array, not an empty array. Every early Return hands
        ' back this same array, so a failed lookup produces one blank row.
        Dim aryreturn() As String = {""}
        Dim objVar = objComponent
        ' Width of the label column. Each label is padded with spaces to 18 characters, so the
        ' first value starts at character 18 when CadCase leaves the length unchanged.
        Dim s1W As Short = 18
        ' Width of each gear column. With s1W = 18 and sCW = 12, gear columns start at 18, 30, 42
        ' and 54. For example, "SUN".PadRight(12) fills 18 to 29, and "PLANET 1" starts at 30.
        Dim sCW As Short = 12
        ' Each case picks the gear roles for its figure, checks that all were found, and fills the
        ' nine rows. Modes with no case here skip the Select and return the default array.
        Select Case objAssemblyGearTeq.Mode_Planet
            Case Options.PlanetMode.None
                ' No planetary layout is configured, so no note text is produced beyond the single
                ' empty row.
                Return aryreturn
            Case Options.PlanetMode.Figure_1
                Dim objGearOG As Spur
                Dim objGearPG As Spur
                ' The roles are matched by Gear_Type only. If two positions share a type, the
                ' later one in the collection overwrites the earlier. Positions with other types
                ' are ignored.
                For Each component As AssyPosition In objAssemblyGearTeq.colAssyPositions
                    If component.Gear_Type = Spur.GearType.Revolving_Driver Then
                        objGearPG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Sun_Fixed Then
                        objGearOG = component.objComponent
                    End If
                Next
                ' Both gears must be found before any row is built. Otherwise the default single
                ' empty row is returned, so the output is never a partly filled table.
                If objGearOG Is Nothing Or objGearPG Is Nothing Then Return aryreturn
                ' The array is grown to nine elements. Preserve keeps the empty string at index 0,
                ' but it is overwritten on the next line.
                ReDim Preserve aryreturn(8)
                ' The mode row shows the enum member name from ToString, for example "Figure_1",
                ' after the padded label.
                aryreturn(0) = CadCase("Planet Mode".PadRight(s1W)) & objAssemblyGearTeq.Mode_Planet.ToString
                ' The header row names the two columns. The sun takes the first column and the
                ' planet takes the second, matching the order of the values in rows 4 to 7.
                aryreturn(1) = CadCase("Gear".PadRight(s1W)) & "SUN".PadRight(sCW) & "PLANET"
                ' The label is padded to s1W + sCW * 0.5 = 18 + 6 = 24 characters, so this single
                ' value starts midway between the SUN column at 18 and the PLANET column at 30.
                ' Only the sun gear's DP is printed, as one value for the meshing pair.
                aryreturn(2) = CadCase("DP, Normal".PadRight(s1W + sCW * 0.5)) & objGearOG.Pitch_Diametral.ToString
                ' Same 24-character offset as the DP row. The module is taken from the sun gear
                ' only.
                aryreturn(3) = CadCase("Module, Normal".PadRight(s1W + sCW * 0.5)) & objGearOG.Modular.ToString
                ' PadRight(sCW) pads the sun value to 12 characters so the planet value starts at
                ' 30. For example, 24 teeth becomes "24" plus 10 spaces. A value longer than 12
                ' characters is not cut, so it shifts the next column right.
                aryreturn(4) = CadCase("Number of Teeth".PadRight(s1W)) & objGearOG.Number_of_teeth.ToString.PadRight(sCW) & objGearPG.Number_of_teeth.ToString
                aryreturn(5) = CadCase("Pitch Diameter".PadRight(s1W)) & objGearOG.Diameter_Pitch.ToString.PadRight(sCW) & objGearPG.Diameter_Pitch.ToString
                aryreturn(6) = CadCase("Addendum".PadRight(s1W)) & objGearOG.Addendum.ToString.PadRight(sCW) & objGearPG.Addendum.ToString
                aryreturn(7) = CadCase("Dedendum".PadRight(s1W)) & objGearOG.Dedendum.ToString.PadRight(sCW) & objGearPG.Dedendum.ToString
                ' The ratio belongs to the whole assembly rather than to either gear, so it is
                ' printed once after the label with no column padding.
                aryreturn(8) = CadCase("Gear Ratio".PadRight(s1W)) & objAssemblyGearTeq.Gear_Ratio.ToString
                Exit Select
            ' This case uses the same layout as Figure_1, but the fixed ring gear replaces the
            ' sun. The ring values fill the first column under "RING" and the revolving driver
            ' fills the second under "PLANET".
            Case Options.PlanetMode.Figure_2
                Dim objGearRG As Spur
                Dim objGearPG As Spur
                For Each component As AssyPosition In objAssemblyGearTeq.colAssyPositions
                    If component.Gear_Type = Spur.GearType.Revolving_Driver Then
                        objGearPG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Ring_Gear_Fixed Then
                        objGearRG = component.objComponent
                    End If
                Next
                ' Both the ring and the planet must be present, or the default single empty row is
                ' returned.
                If objGearRG Is Nothing Or objGearPG Is Nothing Then Return aryreturn
                ReDim Preserve aryreturn(8)
                aryreturn(0) = CadCase("Planet Mode".PadRight(s1W)) & objAssemblyGearTeq.Mode_Planet.ToString
                aryreturn(1) = CadCase("Gear".PadRight(s1W)) & "RING".PadRight(sCW) & "PLANET"
                ' The DP and module shown come from the ring gear, placed at the 24-character
                ' midpoint between the two columns.
                aryreturn(2) = CadCase("DP, Normal".PadRight(s1W + sCW * 0.5)) & objGearRG.Pitch_Diametral.ToString
                aryreturn(3) = CadCase("Module, Normal".PadRight(s1W + sCW * 0.5)) & objGearRG.Modular.ToString
                aryreturn(4) = CadCase("Number of Teeth".PadRight(s1W)) & objGearRG.Number_of_teeth.ToString.PadRight(sCW) & objGearPG.Number_of_teeth.ToString
                aryreturn(5) = CadCase("Pitch Diameter".PadRight(s1W)) & objGearRG.Diameter_Pitch.ToString.PadRight(sCW) & objGearPG.Diameter_Pitch.ToString
                aryreturn(6) = CadCase("Addendum".PadRight(s1W)) & objGearRG.Addendum.ToString.PadRight(sCW) & objGearPG.Addendum.ToString
                aryreturn(7) = CadCase("Dedendum".PadRight(s1W)) & objGearRG.Dedendum.ToString.PadRight(sCW) & objGearPG.Dedendum.ToString
                aryreturn(8) = CadCase("Gear Ratio".PadRight(s1W)) & objAssemblyGearTeq.Gear_Ratio.ToString
                Exit Select
            ' Four gears take part here. The fixed ring goes into objGearRG, Revolving_Follower
            ' into objGearSG, Planet_Revolving_Follower into objGearPG, and Sun_Follower into
            ' objGearOG. The value rows print them in the order OG, PG, SG, RG under SUN, PLANET
            ' 1, PLANET 2, RING.
            Case Options.PlanetMode.Figure_5
                Dim objGearRG As Spur
                Dim objGearSG As Spur
                Dim objGearOG As Spur
                Dim objGearPG As Spur
                For Each component As AssyPosition In objAssemblyGearTeq.colAssyPositions
                    If component.Gear_Type = Spur.GearType.Ring_Gear_Fixed Then
                        objGearRG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Revolving_Follower Then
                        objGearSG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Planet_Revolving_Follower Then
                        objGearPG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Sun_Follower Then
                        objGearOG = component.objComponent
                    End If
                Next
                ' All four roles must be filled. If any one is missing, no table is built.
                If objGearRG Is Nothing Or objGearOG Is Nothing Or objGearPG Is Nothing Or objGearSG Is Nothing Then Return aryreturn
                ReDim Preserve aryreturn(8)
                aryreturn(0) = CadCase("Planet Mode".PadRight(s1W)) & objAssemblyGearTeq.Mode_Planet.ToString
                ' Four header columns start at 18, 30, 42 and 54. "RING" is last and not padded,
                ' so it ends the line.
                aryreturn(1) = CadCase("Gear".PadRight(s1W)) & "SUN".PadRight(sCW) & "PLANET 1".PadRight(sCW) & "PLANET 2".PadRight(sCW) & "RING".ToString
                ' Two DP values are printed. The label pads to 24, and the sun value pads to sCW +
                ' sCW = 24, so the second value starts at 48. That places the sun's DP midway
                ' between SUN and PLANET 1, and objGearSG's DP midway between PLANET 2 and RING.
                aryreturn(2) = CadCase("DP, Normal".PadRight(s1W + sCW * 0.5)) & objGearOG.Pitch_Diametral.ToString.PadRight(sCW + sCW) & objGearSG.Pitch_Diametral.ToString
                ' The module row uses the same two offsets as the DP row, 24 and 48. It takes the
                ' values from objGearOG and objGearSG.
                aryreturn(3) = CadCase("Module, Normal".PadRight(s1W + sCW * 0.5)) & objGearOG.Modular.ToString.PadRight(sCW + sCW) & objGearSG.Modular.ToString
                ' Each of the first three values is padded to 12 characters, so the four tooth
                ' counts line up under the four header columns.
                aryreturn(4) = CadCase("Number of Teeth".PadRight(s1W)) & objGearOG.Number_of_teeth.ToString.PadRight(sCW) & objGearPG.Number_of_teeth.ToString.PadRight(sCW) & objGearSG.Number_of_teeth.ToString.PadRight(sCW) & objGearRG.Number_of_teeth.ToString
                aryreturn(5) = CadCase("Pitch Diameter".PadRight(s1W)) & objGearOG.Diameter_Pitch.ToString.PadRight(sCW) & objGearPG.Diameter_Pitch.ToString.PadRight(sCW) & objGearSG.Diameter_Pitch.ToString.PadRight(sCW) & objGearRG.Diameter_Pitch.ToString
                aryreturn(6) = CadCase("Addendum".PadRight(s1W)) & objGearOG.Addendum.ToString.PadRight(sCW) & objGearPG.Addendum.ToString.PadRight(sCW) & objGearSG.Addendum.ToString.PadRight(sCW) & objGearRG.Addendum.ToString
                aryreturn(7) = CadCase("Dedendum".PadRight(s1W)) & objGearOG.Dedendum.ToString.PadRight(sCW) & objGearPG.Dedendum.ToString.PadRight(sCW) & objGearSG.Dedendum.ToString.PadRight(sCW) & objGearRG.Dedendum.ToString
                aryreturn(8) = CadCase("Gear Ratio".PadRight(s1W)) & objAssemblyGearTeq.Gear_Ratio.ToString
                Exit Select
            ' This case uses the same four-gear layout as Figure_5. Here the ring is a follower
            ' and the sun is fixed. The planet roles map the same way: Revolving_Follower to
            ' objGearSG (PLANET 2) and Planet_Revolving_Follower to objGearPG (PLANET 1).
            Case Options.PlanetMode.Figure_6
                Dim objGearRG As Spur
                Dim objGearSG As Spur
                Dim objGearOG As Spur
                Dim objGearPG As Spur
                For Each component As AssyPosition In objAssemblyGearTeq.colAssyPositions
                    If component.Gear_Type = Spur.GearType.Ring_Gear_Follower Then
                        objGearRG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Revolving_Follower Then
                        objGearSG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Planet_Revolving_Follower Then
                        objGearPG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Sun_Fixed Then
                        objGearOG = component.objComponent
                    End If
                Next
                ' All four roles must be found, or only the default empty row is returned.
                If objGearRG Is Nothing Or objGearOG Is Nothing Or objGearPG Is Nothing Or objGearSG Is Nothing Then Return aryreturn
                ReDim Preserve aryreturn(8)
                aryreturn(0) = CadCase("Planet Mode".PadRight(s1W)) & objAssemblyGearTeq.Mode_Planet.ToString
                aryreturn(1) = CadCase("Gear".PadRight(s1W)) & "SUN".PadRight(sCW) & "PLANET 1".PadRight(sCW) & "PLANET 2".PadRight(sCW) & "RING".ToString
                aryreturn(2) = CadCase("DP, Normal".PadRight(s1W + sCW * 0.5)) & objGearOG.Pitch_Diametral.ToString.PadRight(sCW + sCW) & objGearSG.Pitch_Diametral.ToString
                aryreturn(3) = CadCase("Module, Normal".PadRight(s1W + sCW * 0.5)) & objGearOG.Modular.ToString.PadRight(sCW + sCW) & objGearSG.Modular.ToString
                aryreturn(4) = CadCase("Number of Teeth".PadRight(s1W)) & objGearOG.Number_of_teeth.ToString.PadRight(sCW) & objGearPG.Number_of_teeth.ToString.PadRight(sCW) & objGearSG.Number_of_teeth.ToString.PadRight(sCW) & objGearRG.Number_of_teeth.ToString
                aryreturn(5) = CadCase("Pitch Diameter".PadRight(s1W)) & objGearOG.Diameter_Pitch.ToString.PadRight(sCW) & objGearPG.Diameter_Pitch.ToString.PadRight(sCW) & objGearSG.Diameter_Pitch.ToString.PadRight(sCW) & objGearRG.Diameter_Pitch.ToString
                aryreturn(6) = CadCase("Addendum".PadRight(s1W)) & objGearOG.Addendum.ToString.PadRight(sCW) & objGearPG.Addendum.ToString.PadRight(sCW) & objGearSG.Addendum.ToString.PadRight(sCW) & objGearRG.Addendum.ToString
                aryreturn(7) = CadCase("Dedendum".PadRight(s1W)) & objGearOG.Dedendum.ToString.PadRight(sCW) & objGearPG.Dedendum.ToString.PadRight(sCW) & objGearSG.Dedendum.ToString.PadRight(sCW) & objGearRG.Dedendum.ToString
                aryreturn(8) = CadCase("Gear Ratio".PadRight(s1W)) & objAssemblyGearTeq.Gear_Ratio.ToString
                Exit Select
            ' This case uses the same four-gear layout, with a fixed ring and a driving sun. The
            ' planet role mapping matches Figure_5 and Figure_6.
            Case Options.PlanetMode.Figure_7
                Dim objGearRG As Spur
                Dim objGearSG As Spur
                Dim objGearOG As Spur
                Dim objGearPG As Spur
                For Each component As AssyPosition In objAssemblyGearTeq.colAssyPositions
                    If component.Gear_Type = Spur.GearType.Ring_Gear_Fixed Then
                        objGearRG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Revolving_Follower Then
                        objGearSG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Planet_Revolving_Follower Then
                        objGearPG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Sun_Driver Then
                        objGearOG = component.objComponent
                    End If
                Next
                ' All four gears are required before the rows are built.
                If objGearRG Is Nothing Or objGearOG Is Nothing Or objGearPG Is Nothing Or objGearSG Is Nothing Then Return aryreturn
                ReDim Preserve aryreturn(8)
                aryreturn(0) = CadCase("Planet Mode".PadRight(s1W)) & objAssemblyGearTeq.Mode_Planet.ToString
                aryreturn(1) = CadCase("Gear".PadRight(s1W)) & "SUN".PadRight(sCW) & "PLANET 1".PadRight(sCW) & "PLANET 2".PadRight(sCW) & "RING".ToString
                aryreturn(2) = CadCase("DP, Normal".PadRight(s1W + sCW * 0.5)) & objGearOG.Pitch_Diametral.ToString.PadRight(sCW + sCW) & objGearSG.Pitch_Diametral.ToString
                aryreturn(3) = CadCase("Module, Normal".PadRight(s1W + sCW * 0.5)) & objGearOG.Modular.ToString.PadRight(sCW + sCW) & objGearSG.Modular.ToString
                aryreturn(4) = CadCase("Number of Teeth".PadRight(s1W)) & objGearOG.Number_of_teeth.ToString.PadRight(sCW) & objGearPG.Number_of_teeth.ToString.PadRight(sCW) & objGearSG.Number_of_teeth.ToString.PadRight(sCW) & objGearRG.Number_of_teeth.ToString
                aryreturn(5) = CadCase("Pitch Diameter".PadRight(s1W)) & objGearOG.Diameter_Pitch.ToString.PadRight(sCW) & objGearPG.Diameter_Pitch.ToString.PadRight(sCW) & objGearSG.Diameter_Pitch.ToString.PadRight(sCW) & objGearRG.Diameter_Pitch.ToString
                aryreturn(6) = CadCase("Addendum".PadRight(s1W)) & objGearOG.Addendum.ToString.PadRight(sCW) & objGearPG.Addendum.ToString.PadRight(sCW) & objGearSG.Addendum.ToString.PadRight(sCW) & objGearRG.Addendum.ToString
                aryreturn(7) = CadCase("Dedendum".PadRight(s1W)) & objGearOG.Dedendum.ToString.PadRight(sCW) & objGearPG.Dedendum.ToString.PadRight(sCW) & objGearSG.Dedendum.ToString.PadRight(sCW) & objGearRG.Dedendum.ToString
                aryreturn(8) = CadCase("Gear Ratio".PadRight(s1W)) & objAssemblyGearTeq.Gear_Ratio.ToString
                Exit Select
            ' Here the planet roles map the other way from Figure_5 to Figure_7.
            ' Planet_Revolving_Follower goes into objGearSG (PLANET 2) and Revolving_Follower into
            ' objGearPG (PLANET 1). The driving ring and the fixed sun complete the set.
            Case Options.PlanetMode.Figure_8
                Dim objGearRG As Spur
                Dim objGearSG As Spur
                Dim objGearOG As Spur
                Dim objGearPG As Spur
                For Each component As AssyPosition In objAssemblyGearTeq.colAssyPositions
                    If component.Gear_Type = Spur.GearType.Ring_Gear_Driver Then
                        objGearRG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Planet_Revolving_Follower Then
                        objGearSG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Revolving_Follower Then
                        objGearPG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Sun_Fixed Then
                        objGearOG = component.objComponent
                    End If
                Next
                ' All four gears are required. A missing one gives the single empty row.
                If objGearRG Is Nothing Or objGearOG Is Nothing Or objGearPG Is Nothing Or objGearSG Is Nothing Then Return aryreturn
                ReDim Preserve aryreturn(8)
                aryreturn(0) = CadCase("Planet Mode".PadRight(s1W)) & objAssemblyGearTeq.Mode_Planet.ToString
                aryreturn(1) = CadCase("Gear".PadRight(s1W)) & "SUN".PadRight(sCW) & "PLANET 1".PadRight(sCW) & "PLANET 2".PadRight(sCW) & "RING".ToString
                ' The second DP value comes from objGearSG, which in this mode is the
                ' Planet_Revolving_Follower gear. It is printed at character 48.
                aryreturn(2) = CadCase("DP, Normal".PadRight(s1W + sCW * 0.5)) & objGearOG.Pitch_Diametral.ToString.PadRight(sCW + sCW) & objGearSG.Pitch_Diametral.ToString
                aryreturn(3) = CadCase("Module, Normal".PadRight(s1W + sCW * 0.5)) & objGearOG.Modular.ToString.PadRight(sCW + sCW) & objGearSG.Modular.ToString
                aryreturn(4) = CadCase("Number of Teeth".PadRight(s1W)) & objGearOG.Number_of_teeth.ToString.PadRight(sCW) & objGearPG.Number_of_teeth.ToString.PadRight(sCW) & objGearSG.Number_of_teeth.ToString.PadRight(sCW) & objGearRG.Number_of_teeth.ToString
                aryreturn(5) = CadCase("Pitch Diameter".PadRight(s1W)) & objGearOG.Diameter_Pitch.ToString.PadRight(sCW) & objGearPG.Diameter_Pitch.ToString.PadRight(sCW) & objGearSG.Diameter_Pitch.ToString.PadRight(sCW) & objGearRG.Diameter_Pitch.ToString
                aryreturn(6) = CadCase("Addendum".PadRight(s1W)) & objGearOG.Addendum.ToString.PadRight(sCW) & objGearPG.Addendum.ToString.PadRight(sCW) & objGearSG.Addendum.ToString.PadRight(sCW) & objGearRG.Addendum.ToString
                aryreturn(7) = CadCase("Dedendum".PadRight(s1W)) & objGearOG.Dedendum.ToString.PadRight(sCW) & objGearPG.Dedendum.ToString.PadRight(sCW) & objGearSG.Dedendum.ToString.PadRight(sCW) & objGearRG.Dedendum.ToString
                aryreturn(8) = CadCase("Gear Ratio".PadRight(s1W)) & objAssemblyGearTeq.Gear_Ratio.ToString
                Exit Select
            ' This is a three-gear layout with one planet column. The follower ring, the
            ' Planet_Revolving_Follower planet and the fixed sun fill SUN, PLANET and RING.
            Case Options.PlanetMode.Figure_9
                Dim objGearRG As Spur
                Dim objGearOG As Spur
                Dim objGearPG As Spur
                For Each component As AssyPosition In objAssemblyGearTeq.colAssyPositions
                    If component.Gear_Type = Spur.GearType.Ring_Gear_Follower Then
                        objGearRG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Planet_Revolving_Follower Then
                        objGearPG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Sun_Fixed Then
                        objGearOG = component.objComponent
                    End If
                Next
                ' The sun, planet and ring must all be present, or the default single empty row is
                ' returned.
                If objGearRG Is Nothing Or objGearOG Is Nothing Or objGearPG Is Nothing Then Return aryreturn
                ReDim Preserve aryreturn(8)
                aryreturn(0) = CadCase("Planet Mode".PadRight(s1W)) & objAssemblyGearTeq.Mode_Planet.ToString
                ' The three header columns start at 18, 30 and 42, with "RING" last and unpadded.
                aryreturn(1) = CadCase("Gear".PadRight(s1W)) & "SUN".PadRight(sCW) & "PLANET".PadRight(sCW) & "RING".ToString
                ' Unlike the two-column and four-column cases, the label is padded only to s1W.
                ' The single DP value therefore starts at 18, under the SUN column, rather than at
                ' a midpoint offset. Only the sun's value is shown.
                aryreturn(2) = CadCase("DP, Normal".PadRight(s1W)) & objGearOG.Pitch_Diametral.ToString
                ' The module comes from the sun gear only and sits under the SUN column at
                ' character 18.
                aryreturn(3) = CadCase("Module, Normal".PadRight(s1W)) & objGearOG.Modular.ToString
                ' The sun and planet values are padded to 12 characters each, so the ring's count
                ' starts at 42.
                aryreturn(4) = CadCase("Number of Teeth".PadRight(s1W)) & objGearOG.Number_of_teeth.ToString.PadRight(sCW) & objGearPG.Number_of_teeth.ToString.PadRight(sCW) & objGearRG.Number_of_teeth.ToString
                aryreturn(5) = CadCase("Pitch Diameter".PadRight(s1W)) & objGearOG.Diameter_Pitch.ToString.PadRight(sCW) & objGearPG.Diameter_Pitch.ToString.PadRight(sCW) & objGearRG.Diameter_Pitch.ToString
                aryreturn(6) = CadCase("Addendum".PadRight(s1W)) & objGearOG.Addendum.ToString.PadRight(sCW) & objGearPG.Addendum.ToString.PadRight(sCW) & objGearRG.Addendum.ToString
                aryreturn(7) = CadCase("Dedendum".PadRight(s1W)) & objGearOG.Dedendum.ToString.PadRight(sCW) & objGearPG.Dedendum.ToString.PadRight(sCW) & objGearRG.Dedendum.ToString
                aryreturn(8) = CadCase("Gear Ratio".PadRight(s1W)) & objAssemblyGearTeq.Gear_Ratio.ToString
                Exit Select
            ' This case uses the same three-column layout as Figure_9, with a fixed ring and a
            ' driving sun.
            Case Options.PlanetMode.Figure_10
                Dim objGearRG As Spur
                Dim objGearOG As Spur
                Dim objGearPG As Spur
                For Each component As AssyPosition In objAssemblyGearTeq.colAssyPositions
                    If component.Gear_Type = Spur.GearType.Ring_Gear_Fixed Then
                        objGearRG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Planet_Revolving_Follower Then
                        objGearPG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Sun_Driver Then
                        objGearOG = component.objComponent
                    End If
                Next
                ' The ring, sun and planet must all be found before any row is written.
                If objGearRG Is Nothing Or objGearOG Is Nothing Or objGearPG Is Nothing Then Return aryreturn
                ReDim Preserve aryreturn(8)
                aryreturn(0) = CadCase("Planet Mode".PadRight(s1W)) & objAssemblyGearTeq.Mode_Planet.ToString
                aryreturn(1) = CadCase("Gear".PadRight(s1W)) & "SUN".PadRight(sCW) & "PLANET".PadRight(sCW) & "RING".ToString
                aryreturn(2) = CadCase("DP, Normal".PadRight(s1W)) & objGearOG.Pitch_Diametral.ToString
                aryreturn(3) = CadCase("Module, Normal".PadRight(s1W)) & objGearOG.Modular.ToString
                aryreturn(4) = CadCase("Number of Teeth".PadRight(s1W)) & objGearOG.Number_of_teeth.ToString.PadRight(sCW) & objGearPG.Number_of_teeth.ToString.PadRight(sCW) & objGearRG.Number_of_teeth.ToString
                aryreturn(5) = CadCase("Pitch Diameter".PadRight(s1W)) & objGearOG.Diameter_Pitch.ToString.PadRight(sCW) & objGearPG.Diameter_Pitch.ToString.PadRight(sCW) & objGearRG.Diameter_Pitch.ToString
                aryreturn(6) = CadCase("Addendum".PadRight(s1W)) & objGearOG.Addendum.ToString.PadRight(sCW) & objGearPG.Addendum.ToString.PadRight(sCW) & objGearRG.Addendum.ToString
                aryreturn(7) = CadCase("Dedendum".PadRight(s1W)) & objGearOG.Dedendum.ToString.PadRight(sCW) & objGearPG.Dedendum.ToString.PadRight(sCW) & objGearRG.Dedendum.ToString
                aryreturn(8) = CadCase("Gear Ratio".PadRight(s1W)) & objAssemblyGearTeq.Gear_Ratio.ToString
                Exit Select
            ' This case uses the same three-column layout, with a driving ring and a fixed sun.
            ' The planet is again the Planet_Revolving_Follower gear.
            Case Options.PlanetMode.Figure_11
                Dim objGearRG As Spur
                Dim objGearOG As Spur
                Dim objGearPG As Spur
                For Each component As AssyPosition In objAssemblyGearTeq.colAssyPositions
                    If component.Gear_Type = Spur.GearType.Ring_Gear_Driver Then
                        objGearRG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Planet_Revolving_Follower Then
                        objGearPG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Sun_Fixed Then
                        objGearOG = component.objComponent
                    End If
                Next
                ' All three gears are required, otherwise only the empty default row comes back.
                If objGearRG Is Nothing Or objGearOG Is Nothing Or objGearPG Is Nothing Then Return aryreturn
                ReDim Preserve aryreturn(8)
                aryreturn(0) = CadCase("Planet Mode".PadRight(s1W)) & objAssemblyGearTeq.Mode_Planet.ToString
                aryreturn(1) = CadCase("Gear".PadRight(s1W)) & "SUN".PadRight(sCW) & "PLANET".PadRight(sCW) & "RING".ToString
                aryreturn(2) = CadCase("DP, Normal".PadRight(s1W)) & objGearOG.Pitch_Diametral.ToString
                aryreturn(3) = CadCase("Module, Normal".PadRight(s1W)) & objGearOG.Modular.ToString
                aryreturn(4) = CadCase("Number of Teeth".PadRight(s1W)) & objGearOG.Number_of_teeth.ToString.PadRight(sCW) & objGearPG.Number_of_teeth.ToString.PadRight(sCW) & objGearRG.Number_of_teeth.ToString
                aryreturn(5) = CadCase("Pitch Diameter".PadRight(s1W)) & objGearOG.Diameter_Pitch.ToString.PadRight(sCW) & objGearPG.Diameter_Pitch.ToString.PadRight(sCW) & objGearRG.Diameter_Pitch.ToString
                aryreturn(6) = CadCase("Addendum".PadRight(s1W)) & objGearOG.Addendum.ToString.PadRight(sCW) & objGearPG.Addendum.ToString.PadRight(sCW) & objGearRG.Addendum.ToString
                aryreturn(7) = CadCase("Dedendum".PadRight(s1W)) & objGearOG.Dedendum.ToString.PadRight(sCW) & objGearPG.Dedendum.ToString.PadRight(sCW) & objGearRG.Dedendum.ToString
                aryreturn(8) = CadCase("Gear Ratio".PadRight(s1W)) & objAssemblyGearTeq.Gear_Ratio.ToString
                Exit Select
            ' This case uses the same three-column layout, but the planet is the Revolving_Driver
            ' gear and the sun is a follower. The ring is fixed.
            Case Options.PlanetMode.Figure_12
                Dim objGearRG As Spur
                Dim objGearOG As Spur
                Dim objGearPG As Spur
                For Each component As AssyPosition In objAssemblyGearTeq.colAssyPositions
                    If component.Gear_Type = Spur.GearType.Ring_Gear_Fixed Then
                        objGearRG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Revolving_Driver Then
                        objGearPG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Sun_Follower Then
                        objGearOG = component.objComponent
                    End If
                Next
                ' The ring, sun and planet must all be present, or the default single empty row is
                ' returned.
                If objGearRG Is Nothing Or objGearOG Is Nothing Or objGearPG Is Nothing Then Return aryreturn
                ReDim Preserve aryreturn(8)
                aryreturn(0) = CadCase("Planet Mode".PadRight(s1W)) & objAssemblyGearTeq.Mode_Planet.ToString
                aryreturn(1) = CadCase("Gear".PadRight(s1W)) & "SUN".PadRight(sCW) & "PLANET".PadRight(sCW) & "RING".ToString
                aryreturn(2) = CadCase("DP, Normal".PadRight(s1W)) & objGearOG.Pitch_Diametral.ToString
                aryreturn(3) = CadCase("Module, Normal".PadRight(s1W)) & objGearOG.Modular.ToString
                aryreturn(4) = CadCase("Number of Teeth".PadRight(s1W)) & objGearOG.Number_of_teeth.ToString.PadRight(sCW) & objGearPG.Number_of_teeth.ToString.PadRight(sCW) & objGearRG.Number_of_teeth.ToString
                aryreturn(5) = CadCase("Pitch Diameter".PadRight(s1W)) & objGearOG.Diameter_Pitch.ToString.PadRight(sCW) & objGearPG.Diameter_Pitch.ToString.PadRight(sCW) & objGearRG.Diameter_Pitch.ToString
                aryreturn(6) = CadCase("Addendum".PadRight(s1W)) & objGearOG.Addendum.ToString.PadRight(sCW) & objGearPG.Addendum.ToString.PadRight(sCW) & objGearRG.Addendum.ToString
                aryreturn(7) = CadCase("Dedendum".PadRight(s1W)) & objGearOG.Dedendum.ToString.PadRight(sCW) & objGearPG.Dedendum.ToString.PadRight(sCW) & objGearRG.Dedendum.ToString
                ' This case has no Exit Select. A Visual Basic Select Case does not fall through,
                ' so control still leaves the Select after this line.
                aryreturn(8) = CadCase("Gear Ratio".PadRight(s1W)) & objAssemblyGearTeq.Gear_Ratio.ToString
            ' The roles and two-column layout match Figure_2: the fixed ring is in the first
            ' column and the revolving driver is under "PLANET".
            Case Options.PlanetMode.Figure_30
                Dim objGearRG As Spur
                Dim objGearPG As Spur
                For Each component As AssyPosition In objAssemblyGearTeq.colAssyPositions
                    If component.Gear_Type = Spur.GearType.Revolving_Driver Then
                        objGearPG = component.objComponent
                    ElseIf component.Gear_Type = Spur.GearType.Ring_Gear_Fixed Then
                        objGearRG = component.objComponent
                    End If
                Next

                ' Both gears must be found, otherwise the single empty row is returned.
                If objGearRG Is Nothing Or objGearPG Is Nothing Then Return aryreturn

                ReDim Preserve aryreturn(8)
                aryreturn(0) = CadCase("Planet Mode".PadRight(s1W)) & objAssemblyGearTeq.Mode_Planet.ToString
                aryreturn(1) = CadCase("Gear".PadRight(s1W)) & "RING".PadRight(sCW) & "PLANET"
                ' The DP and module come from the ring gear and are placed at the 24-character
                ' midpoint between the RING and PLANET columns.
                aryreturn(2) = CadCase("DP, Normal".PadRight(s1W + sCW * 0.5)) & objGearRG.Pitch_Diametral.ToString
                aryreturn(3) = CadCase("Module, Normal".PadRight(s1W + sCW * 0.5)) & objGearRG.Modular.ToString
                ' The ring's tooth count is padded to 12 characters so the planet's count starts
                ' at 30, under "PLANET".
                aryreturn(4) = CadCase("Number of Teeth".PadRight(s1W)) & objGearRG.Number_of_teeth.ToString.PadRight(sCW) & objGearPG.Number_of_teeth.ToString
                aryreturn(5) = CadCase("Pitch Diameter".PadRight(s1W)) & objGearRG.Diameter_Pitch.ToString.PadRight(sCW) & objGearPG.Diameter_Pitch.ToString
                aryreturn(6) = CadCase("Addendum".PadRight(s1W)) & objGearRG.Addendum.ToString.PadRight(sCW) & objGearPG.Addendum.ToString
                aryreturn(7) = CadCase("Dedendum".PadRight(s1W)) & objGearRG.Dedendum.ToString.PadRight(sCW) & objGearPG.Dedendum.ToString
                aryreturn(8) = CadCase("Gear Ratio".PadRight(s1W)) & objAssemblyGearTeq.Gear_Ratio.ToString
                Exit Select
        End Select

        ' Reached after any case that filled the nine rows, and also for a mode not listed above.
        ' In that last case the array is still the one-element default.
        Return aryreturn

    End Function
End Class
