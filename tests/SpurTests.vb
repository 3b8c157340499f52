''' <summary>
''' Tab 0: the spur/helical pair objSpurGear1/objSpurGear2 in objAPSpurGear1/objAPSpurGear2, joined
''' as DefaultGTX.CreateAssemblies joins them and set through the properties the spur screen writes.
''' </summary>
Public Class SpurTests

    Public Sub New()
        DefaultSpurPair()
    End Sub

    <Fact>
    Public Sub SpurPair18x28At10DPDiametersCentreDistanceAndPins()
        Dim p As Spur = objSpurGear1, g As Spur = objSpurGear2
        ' d = N/P = 1.8 and 2.8 in; db = d cos 20° = 1.69145 and 2.63114 in
        Assert.Equal(1.8, p.dblPitchDiameter, 6)
        Assert.Equal(2.8, g.dblPitchDiameter, 6)
        Assert.Equal(1.69145, p.dblBaseDiameter, 5)
        Assert.Equal(2.63114, g.dblBaseDiameter, 5)
        ' coarse pitch: a = 1/P = 0.1, b = 1.25/P = 0.125 → OD = d + 0.2, root = d − 0.25
        Assert.Equal(2.0, p.dblMajorDiameter, 6)
        Assert.Equal(3.0, g.dblMajorDiameter, 6)
        Assert.Equal(1.55, p.dblMinorDiameter, 6)
        Assert.Equal(2.55, g.dblMinorDiameter, 6)
        ' C = (1.8 + 2.8)/2 = 2.3 in, as the mesh position gives it
        Assert.Equal(2.3, objAPSpurGear2.dblCenterDistanceActual, 6)
        ' pins 1.728/P = 0.1728 in, t = π/(2P) = 0.15708: inv φ = t/d + inv 20° + dw/(d cos 20°) − π/N
        ' = 0.087266 + 0.014904 + 0.102160 − 0.174533 = 0.029797 → φ = 24.9534°;
        ' M = db/cos φ + dw = 1.69145/0.906143 + 0.1728 = 2.0384 in (1-DP table: 20.3840)
        Assert.Equal(2.0384, p.dblMeasurementOverPins, 4)
        ' 28 teeth: φ = 23.4452°, M = 2.63114/0.917427 + 0.1728 = 3.0407 in
        Assert.Equal(3.0407, g.dblMeasurementOverPins, 4)
    End Sub

    <Fact>
    Public Sub Helical20TeethNormal10DP30Degrees()
        Dim s As Spur = objSpurGear1
        s.Number_of_teeth = "20"
        s.Helix_Angle = "30"
        s.Pitch_Diametral_Normal = "10"
        ' Pt = Pn cos β = 8.66025; d = 20/8.66025 = 2.30940 in; φt = atan(tan 20°/cos 30°) = 22.7959°
        Assert.Equal(8.66025, s.dblDiametralPitch, 5)
        Assert.Equal(2.3094, s.dblPitchDiameter, 4)
        Assert.Equal(22.7959, s.dblPressureAngle, 4)
        ' db = d cos φt = 2.12902; OD = d + 2/Pn = 2.50940; lead = π d / tan β = 4π = 12.5664
        Assert.Equal(2.12902, s.dblBaseDiameter, 5)
        Assert.Equal(2.5094, s.dblMajorDiameter, 4)
        Assert.Equal(12.5664, s.dblLead, 4)
        ' balls 0.1728 in normal plane: inv φ = −π/(2N) + inv φt + dw/(d cos β cos φn)
        ' = −0.078540 + 0.022286 + 0.091945 = 0.035691 → φ = 26.355°; M = 2.12902/0.89608 + 0.1728 = 2.5506
        Assert.Equal(2.5506, s.dblMeasurementOverPins, 4)
    End Sub

    <Fact>
    Public Sub SizingPittingGeometryFactorAndTorque()
        ' I = cos φ sin φ / 2 · mG/(mG + 1) = 0.939693 × 0.342020 / 2 × 28/46 = 0.0978 at the standard
        ' centre distance (operating pitch diameter = 1.8 in)
        objSpurSizingp.blnPinion = True
        objSpurSizingp.Recalculate()
        Assert.Equal(0.0978, objSpurSizingp.dblI(), 4)
        ' Wt = 100 lbf on d = 1.8 in: T = 100 × 0.9 = 90 lb-in; V = π 1.8 × 60 / 12 = 28.27 ft/min
        objSpurSizingp.ToothLoad = "100"
        objSpurSizingp.RPM = "60"
        Assert.Equal(90.0, objSpurSizingp.dblTorque, 6)
        Assert.Equal(28.274, objSpurSizingp.dblPitchLineVelocity, 3)
    End Sub

End Class
