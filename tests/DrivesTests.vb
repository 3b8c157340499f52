''' <summary>
''' Tabs 2 to 4: roller chain sprockets, synchronous belt pulleys and V-belt pulleys, set through
''' the properties their screens write, on parts made as DefaultGTX makes them (inch units).
''' </summary>
Public Class DrivesTests

    Public Sub New()
        If Default1.objOptions Is Nothing Then Default1.objOptions = New Options()
    End Sub

    <Fact>
    Public Sub Ansi40SprocketPitchAndOutsideDiameter()
        Dim s As New Sprocket("Sprocket01")
        s.Chain_Number = Sprocket.ChainNumber.ANSI_40__ISO_08A_Chain
        s.Number_of_Teeth = 20
        ' ANSI B29.1: PD = p / sin(180°/N) = 0.5 / sin 9° = 0.5 / 0.156434 = 3.1962 in;
        ' OD = p (0.6 + cot(180°/N)) = 0.5 (0.6 + 6.313752) = 3.4569 in.
        Assert.Equal(3.1962, s.dblPitchDiameter, 4)
        Assert.Equal(3.4569, s.OD, 4)
    End Sub

    <Fact>
    Public Sub SprocketChainDataFollowsTheChainFamily()
        Dim s As New Sprocket("Sprocket01")
        s.Number_of_Teeth = 20
        ' DIN 8187 08B-1 is tabled in mm: 12.7 mm / 25.4 = 0.5 in pitch, so PD = 0.5 / sin 9°.
        s.Chain_Number = Sprocket.ChainNumber.DIN_08B_1_8187_1
        Assert.Equal(0.5, s.dblChainPitch, 6)
        Assert.Equal(3.1962, s.dblPitchDiameter, 4)
        ' Double pitch 2040 (p = 1.0 in): double duty teeth sit at half pitch, PD = 0.5 / sin 9°;
        ' single duty takes the full pitch, PD = 1.0 / sin 9° = 6.3925 in.
        s.Chain_Number = Sprocket.ChainNumber.ANSI_2040_C2040_Double_Pitch_Chain
        Assert.Equal(3.1962, s.dblPitchDiameter, 4)
        s.Double_Pitch_Single_Duty = True
        Assert.Equal(6.3925, s.dblPitchDiameter, 4)
    End Sub

    <Fact>
    Public Sub Htd5mmPulleyPitchAndOutsideDiameter()
        Dim b As New GearBelt("GearBelt01")
        b.Belt_Pitch = BeltPitch.HTD_5mm
        b.Number_of_Teeth = 20
        ' PD = N p / π = 20 × 5 / π = 31.831 mm = 1.25319 in; OD = PD - 2a with 2a = 1.144 mm
        ' (0.045 in): 1.25319 - 0.045 = 1.20819 in.
        Assert.Equal(1.2532, b.dblPitchDiameter, 4)
        Assert.Equal(1.2082, b.dblBlankOD, 4)
        Assert.StartsWith("1.2082", b.Outside_Diameter)
    End Sub

    <Fact>
    Public Sub T20PulleyOutsideDiameterIsThreeMillimetresUnderThePitch()
        Dim b As New GearBelt("GearBelt01")
        b.Belt_Pitch = BeltPitch.T_20_Form_N_DIN_7721
        b.Number_of_Teeth = 28
        ' DIN 7721 T20: 2a = 3 mm = 0.1181 in, so OD = 7.0236 - 0.1181 = 6.9055 in.
        Assert.Equal(7.0236, b.dblPitchDiameter, 4)
        Assert.StartsWith("6.9055", b.Outside_Diameter)
    End Sub

    <Fact>
    Public Sub BeltPitchSelectsNoticeThroughTheIndexer()
        ' Reading Diameter_Pitch writes the CAD notice into slot 44, which the graphics window
        ' shows; PolyChain models are for documentation only.
        Dim b As New GearBelt("GearBelt01")
        b.Belt_Pitch = BeltPitch.Gates_PolyChain_GT_8mm
        Dim strPD As String = b.Diameter_Pitch
        Assert.StartsWith("PolyChain", b(44))
        b.Belt_Pitch = BeltPitch.HTD_5mm
        strPD = b.Diameter_Pitch
        Assert.DoesNotContain("PolyChain CAD", b(44))
    End Sub

    <Fact>
    Public Sub VBeltGrooveLookupByPitchDiameterAndDepth()
        Dim p As New BeltPulley("Pulley01")
        p.Belt_Section = BeltPulley.BeltType.B_Pulley
        ' Classical B section: above 7.0 in pitch, 38° and 0.650 in top width; OD = PD + 2 × 0.175.
        p.Diameter_Pitch = "8.0"
        Assert.Equal(38.0, p.sGrooveAngle)
        Assert.Equal(0.65, p.Wpulley, 6)
        Assert.Equal(8.35, p.dblPulleyOD, 6)
        ' On the 7.0 in breakpoint the smaller band applies: 34°, 0.637 in.
        p.Diameter_Pitch = "7.0"
        Assert.Equal(34.0, p.sGrooveAngle)
        Assert.Equal(0.637, p.Wpulley, 6)
        ' Deep groove B at 8.0 in: 38°, 0.774 in, OD = PD + 2 × 0.355 = 8.71 in.
        p.Diameter_Pitch = "8.0"
        p.Deep_Groove = True
        Assert.Equal(0.774, p.Wpulley, 6)
        Assert.Equal(8.71, p.dblPulleyOD, 6)
    End Sub

    <Fact>
    Public Sub AbComboGrooveBetweenItsBreakpoints()
        Dim p As New BeltPulley("Pulley01")
        p.Belt_Section = BeltPulley.BeltType.AB_Combo_Pulley
        ' Above 6.8 in pitch the larger band applies, also short of 7.0 in: 38°, 0.625 in.
        p.Diameter_Pitch = "6.9"
        Assert.Equal(38.0, p.sGrooveAngle)
        Assert.Equal(0.625, p.Wpulley, 6)
    End Sub

    <Fact>
    Public Sub PolyVOutsideDiameterEntryGivesThatOutsideDiameter()
        Dim p As New BeltPulley("Pulley01")
        p.Belt_Section = BeltPulley.BeltType.K_PolyV_Pulley
        ' Poly-V K: the pitch diameter lies 2 × 0.0195 in outside the OD, so an OD of 2.961 in is a
        ' 3.000 in pitch diameter, and the OD reads back as entered.
        p.Pulley_OD = "2.961"
        Assert.Equal(3.0, p.dblPitchDiameter, 3)
        Assert.StartsWith("2.961", p.Pulley_OD)
    End Sub
End Class
