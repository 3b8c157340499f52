''' <summary>The bevel pair and the worm set of tabs 1 and 5, through the objects DefaultGTX makes.</summary>
Public Class BevelWormTests

    ''' <summary>Joins the default bevel pair the way DefaultGTX.CreateAssemblies does and makes it the current assembly.</summary>
    Private Shared Sub JoinBevelPair()
        objAPBevel01.strComponentName = objBevel01.strName
        objAPBevel01.Mate_Type = MateType.None
        objAPBevel02.strComponentName = objBevel02.strName
        objAPBevel02.Mate_Type = MateType.Gear
        objAPBevel02.strMate = objAPBevel01.strName
        If Not objBevelAssy.colAssyPositions.Cast(Of Object).Contains(objAPBevel01) Then objBevelAssy.colAssyPositions.Add(objAPBevel01)
        If Not objBevelAssy.colAssyPositions.Cast(Of Object).Contains(objAPBevel02) Then objBevelAssy.colAssyPositions.Add(objAPBevel02)
        If Not colGears.Cast(Of Object).Contains(objBevel01) Then colGears.Add(objBevel01)
        If Not colGears.Cast(Of Object).Contains(objBevel02) Then colGears.Add(objBevel02)
        objAssemblyGearTeq = objBevelAssy
        ' the values the bevel screen writes
        objBevel01.Units = ciUnits.Inches : objBevel02.Units = ciUnits.Inches
        objBevel01.Manufacturing_Method = Bevel.ManuFacturingMethod.ANSI_AGMA_2005
        objBevel02.Manufacturing_Method = Bevel.ManuFacturingMethod.ANSI_AGMA_2005
        objBevel01.Diametral_Pitch = "10" : objBevel02.Diametral_Pitch = "10"
        objBevel01.intNumberOfTeeth = 20 : objBevel02.intNumberOfTeeth = 40
        objAPBevel02.Sum_of_Pitch_Angles = "90"
    End Sub

    <Fact>
    Public Sub StraightBevelPair20x40At90Degrees()
        JoinBevelPair()
        ' tan γp = 20/40 → γp = 26.5651°, γg = 90 − γp = 63.4349°
        Assert.Equal(26.5651, objBevel01.dblPitchAngle * 180 / Math.PI, 4)
        Assert.Equal(63.4349, objBevel02.dblPitchAngle * 180 / Math.PI, 4)
        Assert.Equal("90.0000°", objBevel01.Angles_Sum_of_Pitch)
        ' D = N / P: 20/10 = 2 in, 40/10 = 4 in
        Assert.Equal(2.0, objBevel01.dblPitchDiameter, 6)
        Assert.Equal(4.0, objBevel02.dblPitchDiameter, 6)
        ' A0 = ½ √(Dp² + Dg²) = ½ √20 = 2.2361 in, the same from either gear
        Assert.Equal(2.23607, objBevel01.dblOuterConeDistance, 5)
        Assert.Equal(2.23607, objBevel02.dblOuterConeDistance, 5)
        ' the gear's position turns it by the shaft angle; the pinion's does not
        Assert.Equal(90.0, objAPBevel02.dblBevelShaftAngle, 6)
        Assert.Equal(0.0, objAPBevel01.dblBevelShaftAngle, 6)
    End Sub

    <Fact>
    Public Sub ShaftAngleTypedOnThePositionSetsThePitchAngles()
        JoinBevelPair()
        objAPBevel02.Sum_of_Pitch_Angles = "60°"
        ' tan γp = sin 60 / (40/20 + cos 60) = 0.86603 / 2.5 → 19.1066°; γg = 60 − 19.1066 = 40.8934°
        Assert.Equal(19.1066, objBevel01.dblPitchAngle * 180 / Math.PI, 4)
        Assert.Equal(40.8934, objBevel02.dblPitchAngle * 180 / Math.PI, 4)
        ' out-of-range angles are refused and the last one stays
        objAPBevel02.Sum_of_Pitch_Angles = "180"
        objAPBevel02.Sum_of_Pitch_Angles = "0"
        Assert.Equal("60.0000°", objAPBevel02.Sum_of_Pitch_Angles)
        objAPBevel02.Sum_of_Pitch_Angles = "90"
    End Sub

    <Fact>
    Public Sub SingleStartWormSetAxialModule4()
        With objWorm01
            .Units = ciUnits.Metric
            .Gear_System = WormGearSet.GearSystem.Axial_Module
            .Modular = "4"
            .intThreads = 1
            .intNumberOfTeeth = 40
            .Diameter_Pitch_Worm = "40"
            .Addendum_Modification_Coefficient_Wheel = "0"
            ' tan γ = z1 mx / d1 = 4/40 = 0.1 → γ = 5.7106°
            Assert.Equal(5.7106, .dblLeadAngle * 180 / Math.PI, 4)
            ' d2 = z2 mx = 40 × 4 = 160 mm; a = (d1 + d2)/2 = (40 + 160)/2 = 100 mm
            Assert.Equal(160.0, .dblPitchDiameter, 6)
            Assert.Equal(100.0, .dblCenterDistance, 6)
            ' lead pz = z1 π mx = 12.5664 mm
            Assert.Equal(12.5664, .dblWormLead, 4)
        End With
    End Sub

    <Fact>
    Public Sub WormNormalModuleAndTypedCentreDistance()
        With objWorm01
            .Units = ciUnits.Metric
            .Gear_System = WormGearSet.GearSystem.Normal_Module
            .Module_Normal = "4"
            .intThreads = 1
            .intNumberOfTeeth = 40
            .Diameter_Pitch_Worm = "40"
            .Addendum_Modification_Coefficient_Wheel = "0"
            ' sin γ = z1 mn / d1 = 0.1 → γ = 5.7392°; mx = 4 / cos γ = 4.02015; d2 = 40 mx = 160.806 mm
            Assert.Equal(5.7392, .dblLeadAngle * 180 / Math.PI, 4)
            Assert.Equal(160.806, .dblPitchDiameter, 3)
            Assert.Equal(100.403, .dblCenterDistance, 3)
            ' a typed centre distance shifts the wheel: x2 = (102 − 100.403) / 4.02015 = 0.3972
            .Center_Distance = "102"
            Assert.Equal("0.3972", .Addendum_Modification_Coefficient_Wheel)
            Assert.Equal(102.0, .dblCenterDistance, 6)
        End With
    End Sub
End Class
